using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Other Payment
    /// </summary>
    [SchemaObject]
    public class OtherPayment : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// These are Canadian province and territory codes in the form "CA-XX" with a hyphen. A
        /// hyphen cannot appear in a C# identifier, so the constant names use an underscore
        /// instead, as in CA_AB for "CA-AB". All 13 are listed in the enumValues of
        /// tax_address_region_id, which is optional. A new region must be added to that list as
        /// well, or it will be rejected.
        /// </summary>
        public class TaxAddressRegionId {
            public const string CA_AB = "CA-AB";

            public const string CA_BC = "CA-BC";

            public const string CA_ON = "CA-ON";

            public const string CA_QC = "CA-QC";

            public const string CA_NS = "CA-NS";

            public const string CA_NB = "CA-NB";

            public const string CA_MB = "CA-MB";

            public const string CA_PE = "CA-PE";

            public const string CA_SK = "CA-SK";

            public const string CA_NL = "CA-NL";

            public const string CA_NT = "CA-NT";

            public const string CA_YT = "CA-YT";

            public const string CA_NU = "CA-NU";
        }
        /// <summary>
        /// transaction_type_id is mandatory and must be one of these two values. It decides whether
        /// the overall transaction is a receipt or an expense against bank_account_id. These string
        /// values are what is checked, so renaming the text, not just the constant name, changes
        /// what input is accepted.
        /// </summary>
        public class TransactionTypeId {
            public const string OTHER_RECEIPT = "OTHER_RECEIPT";

            public const string OTHER_EXPENSE = "OTHER_EXPENSE";
        }
        /// <summary>
        /// These five values are the only ones allowed in payment_method_id, which is optional. The
        /// stored text for cheques is "CHECK", even though the comment below says "Cheque". Only
        /// the string value is checked, so input must use "CHECK". A new method must also be added
        /// to the enumValues list on payment_method_id, or it will be rejected.
        /// </summary>
        public class PaymentMethodId {
        /// <summary>
        /// Cheque payment method.
        /// </summary>
            public const string CHECK = "CHECK";

            /// <summary>
            /// Cash payment method.
            /// </summary>
            public const string CASH = "CASH";

            /// <summary>
            /// Credit/Debit card payment method.
            /// </summary>
            public const string CREDIT_DEBIT = "CREDIT_DEBIT";

            /// <summary>
            /// Electronic payment method.
            /// </summary>
            public const string ELECTRONIC = "ELECTRONIC";

            /// <summary>
            /// Online payment method.
            /// </summary>
            public const string ONLINE_PAYMENT = "ONLINE_PAYMENT";
        }
        /// <summary>
        /// The ledger account bank account to be debited or credited by the overall transaction.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string bank_account_id { get; set; }

        /// <summary>
        /// The identifier for the bank account reconciliation that the transaction has been reconciled on.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 , isMandatory: false)]
        public string bank_reconciliation_id { get; set; }

        /// <summary>
        /// A unique identifier for the specified contact.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32, isMandatory: false )]
        public string contact_id { get; set; }

        /// <summary>
        /// The transaction date. Must be in YYYY-MM-DD format and be inside a fiscal year. Defaults to the system date.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 10, regex : "^\\d{4}\\-\\d{2}\\-\\d{2}$" )]
        public string date { get; set; }

        /// <summary>
        /// A specified identifier for the payment to be created.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string id { get; set; }

        /// <summary>
        /// The list of transaction lines for details of the debits and credits.
        /// </summary>
        [SchemaArrayValue]
        public IList<PaymentLine> payment_lines { get; set; }

        /// <summary>
        /// The specified method of payment for the overall bill.
        /// </summary>
        [SchemaEnumValue(isMandatory: false, enumValues : new[] { PaymentMethodId.CHECK, PaymentMethodId.CASH, PaymentMethodId.CREDIT_DEBIT, PaymentMethodId.ELECTRONIC, PaymentMethodId.ONLINE_PAYMENT })]
        public string payment_method_id { get; set; }

        /// <summary>
        /// The optional cheque number or reference code for the overall transaction.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 25, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))", isMandatory: false )]
        public string reference { get; set; }

        /// <summary>
        /// The ID of the sales tax authority to be used for the overall transaction.
        /// </summary>
        [SchemaEnumValue(isMandatory: false, enumValues : new[] { TaxAddressRegionId.CA_AB, TaxAddressRegionId.CA_BC, TaxAddressRegionId.CA_ON, TaxAddressRegionId.CA_QC, TaxAddressRegionId.CA_NS, TaxAddressRegionId.CA_NB, TaxAddressRegionId.CA_MB, TaxAddressRegionId.CA_PE, TaxAddressRegionId.CA_SK, TaxAddressRegionId.CA_NL, TaxAddressRegionId.CA_NT, TaxAddressRegionId.CA_YT, TaxAddressRegionId.CA_NU })]
        public string tax_address_region_id { get; set; }

        /// <summary>
        /// The overridden total amount of the transaction.
        /// </summary>
        [SchemaNumberValue(minNumber : 0.0, maxNumber : Double.MaxValue, decimalAccuracy : 0.01 , isMandatory: true)]
        public decimal? total_amount { get; set; }

        /// <summary>
        /// The transaction type of the overall transaction.
        /// </summary>
        [SchemaEnumValue(isMandatory: true, enumValues : new[] { TransactionTypeId.OTHER_RECEIPT, TransactionTypeId.OTHER_EXPENSE })]
        public string transaction_type_id { get; set; }
    }
}
