using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Create opening balances.
    /// </summary>
    [SchemaObject]
    public class NominalOpeningBalances : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The date for the opening balance transactions. Must be in YYYY-MM-DD format and be inside a fiscal year. Defaults to the system date.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 10, regex : "^\\d{4}\\-\\d{2}\\-\\d{2}$", isMandatory: false )]
        public string date { get; set; }

        /// <summary>
        /// The list of journal lines for details of the opening balances.
        /// </summary>
        [SchemaArrayValue(minLength: 1)]
        public IList<OpeningBalanceJournalLine> journal_lines { get; set; }

        /// <summary>
        /// An optional reference. Useful for identifying opening balances from other journals.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 25, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string reference { get; set; }
    }
}
