/*
 * Describes an opening balance row for a bank account, with separate credit and debit amounts, a
 * date in the same four-two-two digit form as deposits, and an id.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankOpeningBalances : TargetEntityBase, ITargetEntity
    {
        [SchemaStringValue(true, 1, 32, null)]
        public string bank_account_id { get; set; }
        /// <summary>
        /// Passes false first where bank_account_id and id pass true.
        /// </summary>
        [SchemaStringValue(false, 1, 32, null)]
        public string bank_reconciliation_id { get; set; }
        /// <summary>
        /// Credit and debit share identical attribute arguments, each starting at 0.
        /// </summary>
        [SchemaNumberValue(true, 0, double.MaxValue, 0.01, false)]
        public decimal? credit { get; set; }
        [SchemaStringValue(true, 1, 10, "^\\d{4}\\-\\d{2}\\-\\d{2}$")]
        public string date { get; set; }
        [SchemaNumberValue(true, 0, double.MaxValue, 0.01, false)]
        public decimal? debit { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
    }
}
