/*
 * Describes a bank reconciliation tied to one account by id, with a reference, a statement date
 * and a closing balance.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankReconciliation : TargetEntityBase, ITargetEntity
    {
        [SchemaStringValue(true, 1, 32, null)]
        public string bank_account_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        [SchemaStringValue(false, 0, 255, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string reference { get; set; }
        /// <summary>
        /// Same date pattern as deposits, but passes false first.
        /// </summary>
        [SchemaStringValue(false, 1, 10, "^\\d{4}\\-\\d{2}\\-\\d{2}$")]
        public string statement_date { get; set; }
        /// <summary>
        /// The lower bound passed is double.MinValue, unlike the 0 used for deposit and balance
        /// amounts, so a negative balance is within the stated range.
        /// </summary>
        [SchemaNumberValue(false, double.MinValue, double.MaxValue, 0.01, false)]
        public decimal? statement_end_balance { get; set; }
    }
}
