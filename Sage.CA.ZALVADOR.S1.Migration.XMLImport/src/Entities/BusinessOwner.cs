/*
 * Holds a business owner's first and last name as a schema object, with both strings checked by
 * the same attribute arguments and pattern.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class BusinessOwner : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The pattern is an anchored negative lookahead: it rejects a value that is only
        /// whitespace or that contains any listed token, such as '&lt;', '{' or '}'.
        /// </summary>
        [SchemaStringValue(true, 1, 24, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
        public string first_name { get; set; }

        [SchemaStringValue(true, 1, 24, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
        public string last_name { get; set; }
    }            
}
