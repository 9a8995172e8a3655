using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Opening Balance Journal Lines.
    /// </summary>
    [SchemaObject]
    public class OpeningBalanceJournalLine : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The transaction amount to be posted to the specified ledger account as a credit.
        /// </summary>
        [SchemaNumberValue(minNumber : 0.0, maxNumber : Double.MaxValue, decimalAccuracy : 0.01 , isMandatory: false)]
        public decimal? credit { get; set; }

        /// <summary>
        /// The transaction amount to be posted to the specified ledger account as a debit.
        /// </summary>
        [SchemaNumberValue(minNumber : 0.0, maxNumber : Double.MaxValue, decimalAccuracy : 0.01 , isMandatory: false)]
        public decimal? debit { get; set; }

        /// <summary>
        /// Can be the same as the transaction summary.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 255, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string details { get; set; }

        /// <summary>
        /// A specified identifier for the journal line to be created.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string id { get; set; }

        /// <summary>
        /// The specified ledger account id for the transaction to be posted to.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string ledger_account_id { get; set; }
    }
}
