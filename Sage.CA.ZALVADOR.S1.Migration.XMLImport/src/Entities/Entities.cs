/*
 * Defines target entities for the XML import: one allocated-artefact shape each for general
 * allocations, payments and refunds, plus a bank account. Each class derives from TargetEntityBase
 * and implements ITargetEntity, and holds only properties. The constraints live in schema
 * attributes on each property: numeric ranges and steps, string lengths, patterns, and lists of
 * allowed values, which other code reads through those attributes. Nested classes of string
 * constants repeat the allowed enum values so callers can assign them without typing literals.
 */
using System;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class AllocatedArtefact : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The range runs from Double.MinValue to Double.MaxValue with a step of .01, so negative
        /// allocation amounts also fit the declared range; being decimal?, an unset amount stays
        /// null rather than zero.
        /// </summary>
        [SchemaNumberValue(true, Double.MinValue, Double.MaxValue, .01, false)]
        public decimal? amount { get; set; }
        /// <summary>
        /// Identifiers here and in the id properties are declared with a length of 1 to 32
        /// characters.
        /// </summary>
        [SchemaStringValue(true, 1, 32, null)]
        public string artefact_id { get; set; }
        /// <summary>
        /// These nine constants match the nine strings in the enum attribute below.
        /// </summary>
        public class ArtefactType
        {
            public const string SALES_INVOICE = "SALES_INVOICE";
            public const string PURCHASE_INVOICE = "PURCHASE_INVOICE";
            public const string SALES_CREDIT_NOTE = "SALES_CREDIT_NOTE";
            public const string PURCHASE_CREDIT_NOTE = "PURCHASE_CREDIT_NOTE";
            public const string SALES_QUICK_ENTRY = "SALES_QUICK_ENTRY";
            public const string PURCHASE_QUICK_ENTRY = "PURCHASE_QUICK_ENTRY";
            public const string CUSTOMER_OPENING_BALANCE = "CUSTOMER_OPENING_BALANCE";
            public const string SUPPLIER_OPENING_BALANCE = "SUPPLIER_OPENING_BALANCE";
            public const string CONTACT_PAYMENT = "CONTACT_PAYMENT";
        }
        /// <summary>
        /// The attribute takes its own literal array rather than the constants above, so adding or
        /// renaming a type means editing both places.
        /// </summary>
        [SchemaEnumValue(true, new[] { "SALES_INVOICE", "PURCHASE_INVOICE", "SALES_CREDIT_NOTE", "PURCHASE_CREDIT_NOTE", "SALES_QUICK_ENTRY", "PURCHASE_QUICK_ENTRY", "CUSTOMER_OPENING_BALANCE", "SUPPLIER_OPENING_BALANCE", "CONTACT_PAYMENT" })]
        public string artefact_type { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
    }
    [SchemaObject]
    public partial class AllocatedArtefactPayment : TargetEntityBase, ITargetEntity
    {
        [SchemaNumberValue(true, Double.MinValue, Double.MaxValue, .01, false)]
        public decimal? amount { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string artefact_id { get; set; }
        public class ArtefactType
        {
            public const string SALES_INVOICE = "SALES_INVOICE";
            public const string PURCHASE_INVOICE = "PURCHASE_INVOICE";
            public const string SALES_CREDIT_NOTE = "SALES_CREDIT_NOTE";
            public const string PURCHASE_CREDIT_NOTE = "PURCHASE_CREDIT_NOTE";
            public const string SALES_QUICK_ENTRY = "SALES_QUICK_ENTRY";
            public const string PURCHASE_QUICK_ENTRY = "PURCHASE_QUICK_ENTRY";
            public const string CUSTOMER_OPENING_BALANCE = "CUSTOMER_OPENING_BALANCE";
            public const string SUPPLIER_OPENING_BALANCE = "SUPPLIER_OPENING_BALANCE";
        }
        /// <summary>
        /// This list of eight types omits CONTACT_PAYMENT, which the general allocated artefact
        /// accepts.
        /// </summary>
        [SchemaEnumValue(true, new[] { "SALES_INVOICE", "PURCHASE_INVOICE", "SALES_CREDIT_NOTE", "PURCHASE_CREDIT_NOTE", "SALES_QUICK_ENTRY", "PURCHASE_QUICK_ENTRY", "CUSTOMER_OPENING_BALANCE", "SUPPLIER_OPENING_BALANCE" })]
        public string artefact_type { get; set; }
        /// <summary>
        /// Unlike amount, discount is declared with a lower bound of 0 and false as its first
        /// argument.
        /// </summary>
        [SchemaNumberValue(false, 0, Double.MaxValue, .01, false)]
        public decimal? discount { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
    }
    [SchemaObject]
    public partial class AllocatedArtefactRefund : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Refund amounts have a lower bound of 0 and true as the final flag, where the other two
        /// amount declarations use Double.MinValue and false.
        /// </summary>
        [SchemaNumberValue(true, 0, Double.MaxValue, .01, true)]
        public decimal? amount { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string artefact_id { get; set; }
        /// <summary>
        /// Only credit notes, quick entries, opening balances and contact payments are listed, with
        /// no invoice types.
        /// </summary>
        public class ArtefactType
        {
            public const string SALES_CREDIT_NOTE = "SALES_CREDIT_NOTE";
            public const string PURCHASE_CREDIT_NOTE = "PURCHASE_CREDIT_NOTE";
            public const string SALES_QUICK_ENTRY = "SALES_QUICK_ENTRY";
            public const string PURCHASE_QUICK_ENTRY = "PURCHASE_QUICK_ENTRY";
            public const string CUSTOMER_OPENING_BALANCE = "CUSTOMER_OPENING_BALANCE";
            public const string SUPPLIER_OPENING_BALANCE = "SUPPLIER_OPENING_BALANCE";
            public const string CONTACT_PAYMENT = "CONTACT_PAYMENT";
        }
        [SchemaEnumValue(true, new[] { "SALES_CREDIT_NOTE", "PURCHASE_CREDIT_NOTE", "SALES_QUICK_ENTRY", "PURCHASE_QUICK_ENTRY", "CUSTOMER_OPENING_BALANCE", "SUPPLIER_OPENING_BALANCE", "CONTACT_PAYMENT" })]
        public string artefact_type { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
    }
    [SchemaObject]
    public partial class BankAccount : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The nested detail, address and contact objects are all marked with SchemaValue(false),
        /// the same first argument as the optional-looking enum below.
        /// </summary>
        [SchemaValue(false)]
        public BankAccountDetails bank_account_details { get; set; }
        public class BankAccountTypeId
        {
            public const string CHECKING = "CHECKING";
            public const string SAVINGS = "SAVINGS";
            public const string CREDIT_CARD = "CREDIT_CARD";
            public const string CASH_IN_HAND = "CASH_IN_HAND";
            public const string LOAN = "LOAN";
            public const string OTHER = "OTHER";
        }
        /// <summary>
        /// These six constants are the same values as the nested BankAccountTypeId class, again
        /// kept in sync by hand.
        /// </summary>
        [SchemaEnumValue(true, new[] { "CHECKING", "SAVINGS", "CREDIT_CARD", "CASH_IN_HAND", "LOAN", "OTHER" })]
        public string bank_account_type_id { get; set; }
        public class DefaultAccountType
        {
            public const string CURRENT = "CURRENT";
            public const string CASH = "CASH";
        }
        /// <summary>
        /// Only CURRENT and CASH are listed, with false as the first argument, unlike
        /// bank_account_type_id.
        /// </summary>
        [SchemaEnumValue(false, new[] { "CURRENT", "CASH" })]
        public string default_account_type { get; set; }
        [SchemaStringValue(true, 1, 32, null)]
        public string id { get; set; }
        [SchemaValue(false)]
        public BankAccountAddress main_address { get; set; }
        [SchemaValue(false)]
        public BankAccountContact main_contact_person { get; set; }
        /// <summary>
        /// The pattern requires zero or more digits followed by exactly one non-whitespace
        /// character, so "4000" and "400A" match while "A400" and "12 0" do not; the maximum length
        /// is int.MaxValue.
        /// </summary>
        [SchemaStringValue(true, 1, 2147483647, "^[0-9]*\\S$")]
        public string nominal_code { get; set; }
    }
}
