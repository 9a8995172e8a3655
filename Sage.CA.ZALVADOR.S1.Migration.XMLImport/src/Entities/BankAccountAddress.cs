using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// The address of the bank that holds a bank account; name is the bank's name.
    /// </summary>
    [SchemaObject]
    public partial class BankAccountAddress : TargetEntityBase, ITargetEntity
    {
        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string address_line_1 { get; set; }

        [SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string address_line_2 { get; set; }

        [SchemaStringValue(false, 0, 50, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string city { get; set; }

        /// <summary>
        /// Two-letter country code, e.g. "CA" or "US".
        /// </summary>
        [SchemaStringValue(false, 0, 2, @"^[A-Z]{2}$")]
        public string country_id { get; set; }

        [SchemaStringValue(false, 0, 50, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string name { get; set; }

        [SchemaStringValue(false, 0, 20, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string postal_code { get; set; }

        /// <summary>
        /// Province or state code. StringModifier turns other spellings into the code, or into
        /// the default province when nothing matches.
        /// </summary>
        [SchemaStringValue(false, 0, 50, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string region { get; set; }
    }
}
