/*
 * Holds the top-level provision record. It carries the business, its address and its owner as
 * nested entities, plus strings recording where the data came from and which schema it follows,
 * each constrained by a schema attribute. There is no logic here, only values and their rules.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class Provision : TargetEntityBase, ITargetEntity
    {
        [SchemaValue(false)]
        public Business business { get; set; }

        [SchemaValue(true)]
        public BusinessAddress business_address { get; set; }

        /// <summary>
        /// Unlike the pattern on the source_ fields, this one adds \s+\z inside the lookahead. A
        /// name made only of whitespace, such as three spaces, therefore fails, as does one holding
        /// markup-like tokens.
        /// </summary>
        [SchemaStringValue(
            true,
            1,
            50,
            @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")
        ]
        public string business_name { get; set; }

        [SchemaValue(true)]
        public BusinessOwner business_owner { get; set; }

        [SchemaValue(false)]
        public ChangeNotes change_notes { get; set; }

        /// <summary>
        /// created_at is the only string in this class given no pattern, so its content is not
        /// checked by a regular expression.
        /// </summary>
        [SchemaStringValue(
            false,
            0,
            int.MaxValue)
        ]
        public string created_at { get; set; }

        [SchemaStringValue(
            false,
            0,
            int.MaxValue,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string encrypted_business { get; set; }

        [SchemaValue(true)]
        public RecordCount record_count { get; set; }

        /// <summary>
        /// The pattern has no start anchor, so any prefix is allowed. "schemas/v3/provision.json"
        /// matches because it ends in a lowercase v, one or more digits and /provision.json.
        /// "v3/provision.json.bak" does not match.
        /// </summary>
        [SchemaStringValue(
            false,
            0,
            100,
            @"[v]\d+/provision\.json$")
        ]
        public string schema_id { get; set; }

        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string source_license { get; set; }

        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string source_product { get; set; }

        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string source_product_version { get; set; }

        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string source_tool { get; set; }

        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string source_tool_version { get; set; }
    }
}
