/*
 * Describes a cash deposit moving between two bank accounts, each referred to by an id string. It
 * carries an amount, a date and a reference, plus an optional-looking reconciliation id for the
 * receiving account.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankDeposit : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Decimal? property, but its attribute bounds are written as doubles: 0 up to
        /// double.MaxValue.
        /// </summary>
        [SchemaNumberValue(true, 0, double.MaxValue, 0.01, false)]
        public decimal? cash_amount { get; set; }
        /// <summary>
        /// The pattern wants exactly four digits, hyphen, two digits, hyphen, two digits, so ten
        /// characters in all, matching the 10 passed.
        /// </summary>
        [SchemaStringValue(true, 1, 10, "^\\d{4}\\-\\d{2}\\-\\d{2}$")]
        public string date { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string from_bank_account_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        [SchemaStringValue(true, 0, 255, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string reference { get; set; }
        /// <summary>
        /// The only id here passing false first; the others pass true.
        /// </summary>
        [SchemaStringValue(false, 1, 32, null)]
        public string to_bank_account_bank_reconciliation_id { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string to_bank_account_id { get; set; }
    }
}
