/*
 * Describes a transfer of an amount between two bank accounts, each named by id and each with its
 * own reconciliation id. It adds a date, a description and a reference checked against the same
 * lookahead pattern used elsewhere.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankTransfer : TargetEntityBase, ITargetEntity
    {
        [SchemaNumberValue(true, 0, double.MaxValue, 0.01, false)]
        public decimal? amount { get; set; }
        [SchemaStringValue(true, 1, 10, "^\\d{4}\\-\\d{2}\\-\\d{2}$")]
        public string date { get; set; }
        /// <summary>
        /// Description and reference both pass false first, whereas BankDeposit's reference passes
        /// true.
        /// </summary>
        [SchemaStringValue(false, 0, 255, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string description { get; set; }
        /// <summary>
        /// The two reconciliation ids pass false first; the account ids they pair with pass true.
        /// </summary>
        [SchemaStringValue(false, 1, 32, null)]
        public string from_bank_account_bank_reconciliation_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string from_bank_account_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        [SchemaStringValue(false, 0, 255, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string reference { get; set; }
        [SchemaStringValue(false, 1, 32, null)]
        public string to_bank_account_bank_reconciliation_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string to_bank_account_id { get; set; }
    }
}
