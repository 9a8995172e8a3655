using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Create a journal line to record debit and credit transactions against a specific ledger account.
    /// </summary>
    [SchemaObject]
    public class JournalLine : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The identifier for the bank account reconciliation that the transaction has been reconciled on.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32, isMandatory: false)]
        public string bank_reconciliation_id { get; set; }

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
        /// Can be the same as the transaction descriptor.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 250, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string details { get; set; }

        /// <summary>
        /// A specified identifier for the journal line to be created.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string id { get; set; }

        /// <summary>
        /// The optional selection of whether the journal line is to be marked as doubtful and therefore excluded from a tax return.
        /// </summary>
        [SchemaValue(isMandatory: false )]
        public bool? include_on_tax_return { get; set; }

        /// <summary>
        /// The specified ledger account id for the transaction to be posted to.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string ledger_account_id { get; set; }
    }
}
