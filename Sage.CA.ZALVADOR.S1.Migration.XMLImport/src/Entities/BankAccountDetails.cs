/*
 * Declares the name and number of a bank account as two pattern-checked strings for the import
 * schema.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankAccountDetails : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Unlike account_number below, this passes true first, and 50 rather than 25.
        /// </summary>
        [SchemaStringValue(true, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string account_name { get; set; }
        [SchemaStringValue(false, 0, 25, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string account_number { get; set; }
    }
}
