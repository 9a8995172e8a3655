using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Create a journal to record debit and credit transactions.
    /// </summary>
    [SchemaObject]
    public class Journal : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The journal date. Must be in YYYY-MM-DD format and be inside a fiscal year. Must be dated on or after the business activity date.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 10, regex : "^\\d{4}\\-\\d{2}\\-\\d{2}$" )]
        public string date { get; set; }

        /// <summary>
        /// The optional journal description.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 200, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false)]
        public string description { get; set; }

        /// <summary>
        /// Unique Identifier.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string id { get; set; }

        /// <summary>
        /// The list of journal lines for details of the debits and credits.
        /// </summary>
        [SchemaArrayValue(minLength: 2)]
        public IList<JournalLine> journal_lines { get; set; }

        /// <summary>
        /// A name or number to identify the journal later.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 75, regex : "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))" )]
        public string reference { get; set; }

        /// <summary>
        /// The optional selection of whether the journal is to be included in a tax return. The id of the open tax return that the journal is to be included in.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 32, isMandatory: false )]
        public string tax_return_id { get; set; }
    }
}
