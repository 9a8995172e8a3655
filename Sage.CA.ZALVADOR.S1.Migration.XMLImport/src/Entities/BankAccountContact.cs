/*
 * Describes a bank account contact as six strings, each tagged SchemaStringValue with false first
 * and the same pattern; only the third argument differs. The class is partial and derives from
 * TargetEntityBase.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject()]
    public partial class BankAccountContact : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The pattern is a negative lookahead at \A, so it matches only text with no HTML entity
        /// like &amp;amp;, '&lt;', brace, '&amp;lt', '&amp;#', '\";', 'eval(' or encoded '&lt;'
        /// such as %3C or u003c; an empty string matches.
        /// </summary>
        [SchemaStringValue(false, 0, 100, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string email { get; set; }
        [SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string fax { get; set; }
        [SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string job_title { get; set; }
        [SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string mobile { get; set; }
        [SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string name { get; set; }
        /// <summary>
        /// Email alone passes 100 here; the other five pass 50.
        /// </summary>
        [SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
        public string telephone { get; set; }
    }
}
