/*
 * Declares contact-related import records (allocations, bank details, opening balances, payments,
 * people and refunds) as plain property bags with no logic of their own. Every rule about a value,
 * such as whether it is documented as required, its length range, its regex shape, its numeric
 * settings or its allowed strings, sits in the attribute on that property. Changing a rule means
 * editing the attribute arguments. Enum attributes take their allowed strings from constant
 * classes nested in each entity, and each entity keeps its own copy of those classes.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections;
using System.Collections.Generic;


namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
#region ContactAllocation

    [SchemaObject]
    public partial class ContactAllocation : TargetEntityBase, ITargetEntity
    {
        public ContactAllocation()
        {

        }
        /// <summary>
        /// With minItems 2, an allocation carrying zero or one artefact fails the array check, and
        /// maxItems int.MaxValue sets no practical upper bound. Elements are AllocatedArtefact, a
        /// different type from the AllocatedArtefactPayment and AllocatedArtefactRefund lists used
        /// by payments and refunds.
        /// </summary>
        [SchemaArrayValue(documentedRequired: true, minItems: 2, maxItems: int.MaxValue),]
        public IList<AllocatedArtefact> allocated_artefacts { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string contact_id { get; set; }

        /// <summary>
        /// The pattern fixes the shape to four digits, a hyphen, two digits, a hyphen and two
        /// digits, which is exactly 10 characters and so matches maxLength 10. Only digit positions
        /// are checked, so "0000-99-99" passes. Unlike the payment, refund and opening-balance
        /// dates, this one is not documented as required.
        /// </summary>
        [SchemaStringValue(minLength: 1, maxLength: 10, stringPattern: @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string id { get; set; }

        /// <summary>
        /// minLength 0 lets an empty string pass the length check. The id and contact_id fields
        /// above need at least one character.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: 32)]
        public string tax_return_id { get; set; }

        /// <summary>
        /// The accepted strings are the two constants below, and each constant's value is spelled
        /// the same as its name.
        /// </summary>
        [SchemaEnumValue(documentedRequired: true, values: new String[] { TransactionTypeId.CUSTOMER_ALLOCATION, TransactionTypeId.VENDOR_ALLOCATION })]
        public string transaction_type_id { get; set; }


        /// <summary>
        /// This TransactionTypeId belongs to ContactAllocation alone, and editing it has no effect
        /// on the same-named classes in ContactPayment or ContactRefund.
        /// </summary>
        public class TransactionTypeId
        {
            public const string CUSTOMER_ALLOCATION = "CUSTOMER_ALLOCATION";
            public const string VENDOR_ALLOCATION = "VENDOR_ALLOCATION";
        }
    }
#endregion

#region ContactBank

    [SchemaObject]
    public partial class ContactBank : TargetEntityBase, ITargetEntity
    {
        public ContactBank()
        {
        }

        /// <summary>
        /// The pattern is one negative lookahead anchored at \A. For every prefix (.*), it checks
        /// that none of the listed fragments follows, so it succeeds, matching empty text, only
        /// when no fragment appears. Rejected fragments include an entity such as &amp;amp;, a
        /// literal &lt;, { or }, &amp;#, eval( and the escaped forms %3C, &amp;lt, u003c and x3c.
        /// For example "Smith &amp; Co" passes because "&amp; " has no letters before a semicolon,
        /// while "a&amp;amp;b" fails.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: 50, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string account_name { get; set; }

        /// <summary>
        /// This field uses the same fragment-rejecting pattern as account_name but caps the length
        /// at 25. The pattern does not restrict the value to digits.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: 25, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string account_number { get; set; }
        
        /// <summary>
        /// The value must be six uppercase letters, then two uppercase letters or digits, then
        /// optionally three more, giving exactly 8 or 11 characters. "ABCDEF12" passes, while
        /// "ABCDEF1" or any lowercase letter fails. Because maxLength is int.MaxValue, the pattern
        /// alone bounds the length.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: int.MaxValue, stringPattern: @"^[A-Z]{6}[A-Z0-9]{2}([A-Z0-9]{3})?$")]
        public string bic { get; set; }

        /// <summary>
        /// The pattern requires five digits, a hyphen and three digits, 9 characters in all.
        /// "12345-678" passes and "12-34-56" fails.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: int.MaxValue, stringPattern: @"^[0-9]{5}-[0-9]{3}$")]
        public string sort_code { get; set; }
    }
#endregion

#region ContactOpeningBalances

    [SchemaObject,]
    public partial class ContactOpeningBalances : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The five positional arguments are interpreted by SchemaNumberValueAttribute. The
        /// base-currency, net and tax amount fields in this class all pass the same set.
        /// </summary>
        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? base_currency_net_amount { get; set; }

        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? base_currency_tax_amount { get; set; }

        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? base_currency_total_amount { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string contact_id { get; set; }

        [SchemaEnumValue(documentedRequired: true, values: new String[] { ContactOpeningBalanceTypeId.INVOICE, ContactOpeningBalanceTypeId.CREDIT_NOTE })]
        public string contact_opening_balance_type_id { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 10, stringPattern: @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 255, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string details { get; set; }

        /// <summary>
        /// These arguments differ from the other amount fields only in the fourth, which is
        /// Double.NaN here instead of 0.01.
        /// </summary>
        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, Double.NaN, false)]
        public decimal? exchange_rate { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string id { get; set; }

        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? net_amount { get; set; }

        /// <summary>
        /// Although this field is documented as required, minLength 0 lets an empty reference pass
        /// the length check. It shares the 255-character limit and fragment pattern of details.
        /// </summary>
        [SchemaStringValue(documentedRequired: true, minLength: 0, maxLength: 255, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string reference { get; set; }

        [SchemaNumberValue(false, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? tax_amount { get; set; }

        /// <summary>
        /// The array passed here lists all 31 constants of the nested TaxRateId class, and that
        /// array, not the class, decides which strings are accepted. A constant added to the class
        /// must also be added here before it is accepted.
        /// </summary>
        [SchemaEnumValue(documentedRequired: false, 
                            values: new String[] { 
                                        TaxRateId.GST_PST_SK, TaxRateId.GST_PST_SK_1 , TaxRateId.GST_PST_BC , TaxRateId.GST_PST_BC_1 ,
                                        TaxRateId.GST_PST_BC_2 , TaxRateId.GST_PST_BC_3 , TaxRateId.GST_PST_BC_4 , TaxRateId.GST_PST_MB , TaxRateId.GST_PST_MB_1,
                                        TaxRateId.GST_QST ,
                                        TaxRateId.HST_NB ,
                                        TaxRateId.HST_NL ,
                                        TaxRateId.HST_ON ,
                                        TaxRateId.HST_PE ,
                                        TaxRateId.HST_NS ,
                                        TaxRateId.GST ,
                                        TaxRateId.HST_NB_NL_NS_ON_PE ,
                                        TaxRateId.HST_NB_NL_ON ,
                                        TaxRateId.PST_SK , TaxRateId.PST_SK_1, TaxRateId.PST_BC , TaxRateId.PST_BC_1 , TaxRateId.PST_BC_2 , TaxRateId.PST_BC_3 , 
                                        TaxRateId.PST_BC_4 , TaxRateId.PST_MB , TaxRateId.PST_MB_1, 
                                        TaxRateId.QST ,
                                        TaxRateId.ZERO ,
                                        TaxRateId.EXEMPT ,
                                        TaxRateId.NO_TAX
                                    }
        )]
        public string tax_rate_id { get; set; }

        /// <summary>
        /// Unlike the other amounts, this field passes true as the first and last arguments and
        /// 0.00 as the lower bound. ContactPayment and ContactRefund use the same argument set for
        /// their totals.
        /// </summary>
        [SchemaNumberValue(true, 0.00, Double.MaxValue, 0.01, true)]
        public decimal? total_amount { get; set; }

        public class ContactOpeningBalanceTypeId {
            public const string INVOICE = "INVOICE";
            public const string CREDIT_NOTE = "CREDIT_NOTE";
        }

        /// <summary>
        /// These constants match ContactPayment.TaxRateId name for name and value for value, but
        /// the two classes are independent copies and must be kept in step by hand.
        /// </summary>
        public class TaxRateId {
            public const string GST_PST_SK = "GST_PST_SK";
            public const string GST_PST_SK_1 = "GST_PST_SK_1";
            public const string GST_PST_BC = "GST_PST_BC";
            public const string GST_PST_BC_1 = "GST_PST_BC_1";
            public const string GST_PST_BC_2 = "GST_PST_BC_2";
            public const string GST_PST_BC_3 = "GST_PST_BC_3";
            public const string GST_PST_BC_4 = "GST_PST_BC_4";
            public const string GST_PST_MB = "GST_PST_MB";
            public const string GST_PST_MB_1 = "GST_PST_MB_1";
            public const string GST_QST = "GST_QST";
            public const string HST_NB = "HST_NB";
            public const string HST_NL = "HST_NL";
            public const string HST_ON = "HST_ON";
            public const string HST_PE = "HST_PE";
            public const string HST_NS = "HST_NS";
            public const string GST = "GST";
            public const string HST_NB_NL_NS_ON_PE = "HST_NB_NL_NS_ON_PE";
            public const string HST_NB_NL_ON = "HST_NB_NL_ON";
            public const string PST_SK = "PST_SK";
            public const string PST_SK_1 = "PST_SK_1";
            public const string PST_BC = "PST_BC";
            public const string PST_BC_1 = "PST_BC_1";
            public const string PST_BC_2 = "PST_BC_2";
            public const string PST_BC_3 = "PST_BC_3";
            public const string PST_BC_4 = "PST_BC_4";
            public const string PST_MB = "PST_MB";
            public const string PST_MB_1 = "PST_MB_1";
            public const string QST = "QST";
            public const string ZERO = "ZERO";
            public const string EXEMPT = "EXEMPT";
            public const string NO_TAX = "NO_TAX";
        }
    }

    #endregion

#region ContactPayment
    [SchemaObject,]
    public partial class ContactPayment : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Not documented as required and with minItems 0, a payment may carry an empty artefact
        /// list. By contrast, refunds need at least one artefact and allocations need at least two.
        /// </summary>
        [SchemaArrayValue(documentedRequired: false, minItems:0, maxItems: int.MaxValue)]
        public IList<AllocatedArtefactPayment> allocated_artefacts { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string bank_account_id { get; set; }

        /// <summary>
        /// minLength 1 without documentedRequired means that, when a value is given, an empty
        /// string fails the length check. This differs from tax_return_id, which accepts length 0.
        /// </summary>
        [SchemaStringValue(minLength: 1, maxLength: 32)]
        public string bank_reconciliation_id { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string contact_id { get; set; }

        /// <summary>
        /// Here the date is documented as required, with the same 10-character shape rule as the
        /// allocation date.
        /// </summary>
        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 10, stringPattern: @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string id { get; set; }

        /// <summary>
        /// This field is optional, and any value given must be one of the five PaymentMethodId
        /// constants of this class.
        /// </summary>
        [SchemaEnumValue(documentedRequired: false,
                            values: new String[] {
                                PaymentMethodId.CHECK,
                                PaymentMethodId.CASH,
                                PaymentMethodId.CREDIT_DEBIT,
                                PaymentMethodId.ELECTRONIC,
                                PaymentMethodId.ONLINE_PAYMENT
                                })]
        public string payment_method_id { get; set; }

        /// <summary>
        /// The reference limit here is 25 characters, not the 255 used for opening balances, and
        /// the same fragment-rejecting pattern applies.
        /// </summary>
        [SchemaStringValue(minLength: 0, maxLength: 25, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string reference { get; set; }

        /// <summary>
        /// The accepted set is the 31 constants of ContactPayment.TaxRateId, listed in the same
        /// order as in ContactOpeningBalances.
        /// </summary>
        [SchemaEnumValue(documentedRequired: false,
                            values: new String[] {TaxRateId.GST_PST_SK, TaxRateId.GST_PST_SK_1 , TaxRateId.GST_PST_BC , TaxRateId.GST_PST_BC_1 ,
                                        TaxRateId.GST_PST_BC_2 , TaxRateId.GST_PST_BC_3 , TaxRateId.GST_PST_BC_4 , TaxRateId.GST_PST_MB , TaxRateId.GST_PST_MB_1,
                                        TaxRateId.GST_QST ,
                                        TaxRateId.HST_NB ,
                                        TaxRateId.HST_NL ,
                                        TaxRateId.HST_ON ,
                                        TaxRateId.HST_PE ,
                                        TaxRateId.HST_NS ,
                                        TaxRateId.GST ,
                                        TaxRateId.HST_NB_NL_NS_ON_PE ,
                                        TaxRateId.HST_NB_NL_ON ,
                                        TaxRateId.PST_SK , TaxRateId.PST_SK_1, TaxRateId.PST_BC , TaxRateId.PST_BC_1 , TaxRateId.PST_BC_2 , TaxRateId.PST_BC_3 , 
                                        TaxRateId.PST_BC_4 , TaxRateId.PST_MB , TaxRateId.PST_MB_1, 
                                        TaxRateId.QST ,
                                        TaxRateId.ZERO ,
                                        TaxRateId.EXEMPT ,
                                        TaxRateId.NO_TAX}
        )]
        public string tax_rate_id { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 32)]
        public string tax_return_id { get; set; }

        [SchemaNumberValue(true, 0.00, Double.MaxValue, 0.01, true)]
        public decimal? total_amount { get; set; }

        /// <summary>
        /// Payments accept CUSTOMER_RECEIPT or VENDOR_PAYMENT. These differ from the allocation and
        /// refund transaction types, so the nested class is not interchangeable with theirs.
        /// </summary>
        [SchemaEnumValue(documentedRequired: true, values: new String[] { TransactionTypeId.CUSTOMER_RECEIPT, TransactionTypeId.VENDOR_PAYMENT})]
        public string transaction_type_id { get; set; }

        public class TransactionTypeId
        {
            public const string CUSTOMER_RECEIPT = "CUSTOMER_RECEIPT";
            public const string VENDOR_PAYMENT = "VENDOR_PAYMENT";
        }

        public class TaxRateId
        {
            public const string GST_PST_SK = "GST_PST_SK";
            public const string GST_PST_SK_1 = "GST_PST_SK_1";
            public const string GST_PST_BC = "GST_PST_BC";
            public const string GST_PST_BC_1 = "GST_PST_BC_1";
            public const string GST_PST_BC_2 = "GST_PST_BC_2";
            public const string GST_PST_BC_3 = "GST_PST_BC_3";
            public const string GST_PST_BC_4 = "GST_PST_BC_4";
            public const string GST_PST_MB = "GST_PST_MB";
            public const string GST_PST_MB_1 = "GST_PST_MB_1";
            public const string GST_QST = "GST_QST";
            public const string HST_NB = "HST_NB";
            public const string HST_NL = "HST_NL";
            public const string HST_ON = "HST_ON";
            public const string HST_PE = "HST_PE";
            public const string HST_NS = "HST_NS";
            public const string GST = "GST";
            public const string HST_NB_NL_NS_ON_PE = "HST_NB_NL_NS_ON_PE";
            public const string HST_NB_NL_ON = "HST_NB_NL_ON";
            public const string PST_SK = "PST_SK";
            public const string PST_SK_1 = "PST_SK_1";
            public const string PST_BC = "PST_BC";
            public const string PST_BC_1 = "PST_BC_1";
            public const string PST_BC_2 = "PST_BC_2";
            public const string PST_BC_3 = "PST_BC_3";
            public const string PST_BC_4 = "PST_BC_4";
            public const string PST_MB = "PST_MB";
            public const string PST_MB_1 = "PST_MB_1";
            public const string QST = "QST";
            public const string ZERO = "ZERO";
            public const string EXEMPT = "EXEMPT";
            public const string NO_TAX = "NO_TAX";
        }

        /// <summary>
        /// ContactRefund.PaymentMethodId holds the same five values. Each entity's attribute refers
        /// only to its own nested class.
        /// </summary>
        public class PaymentMethodId
        {
            public const string CHECK = "CHECK";
            public const string CASH = "CASH";
            public const string CREDIT_DEBIT = "CREDIT_DEBIT";
            public const string ELECTRONIC = "ELECTRONIC";
            public const string ONLINE_PAYMENT = "ONLINE_PAYMENT";
        }
    }
#endregion

#region ContactPerson

    [SchemaObject]
    public partial class ContactPerson : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The enum attribute sits on a list of strings, with ACCOUNTS, SALES and PURCHASING as the
        /// allowed values.
        /// </summary>
        [SchemaEnumValue(documentedRequired: true, values: new string[] { ContactPersonTypeIds.ACCOUNTS, ContactPersonTypeIds.SALES, ContactPersonTypeIds.PURCHASING })]
        public IList<string> contact_person_type_ids { get; set; }

        /// <summary>
        /// Two attributes are stacked here, so an email is constrained both by SchemaEmailValue and
        /// by the length limit and fragment pattern of the string attribute.
        /// </summary>
        [SchemaEmailValue]
        [SchemaStringValue(minLength: 0, maxLength: 100, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string email { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 50, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string fax { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string id { get; set; }

        /// <summary>
        /// A nullable bool lets an absent value stay null instead of defaulting to false, which
        /// keeps the documented-required rule meaningful for this field.
        /// </summary>
        [SchemaValue(documentedRequired: true)]
        public bool? is_main_contact { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 50, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string job_title { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 50, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string mobile { get; set; }

        /// <summary>
        /// This field adds a \s+\z alternative to the fragment lookahead, so a whitespace-only
        /// value such as three spaces matches at \A and is rejected. Together with minLength 1,
        /// that leaves no all-blank name.
        /// </summary>
        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 50, stringPattern: @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
        public string name { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 50, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string telephone { get; set; }

        public class ContactPersonTypeIds
        {
            public const string ACCOUNTS = "ACCOUNTS";
            public const string SALES = "SALES";
            public const string PURCHASING = "PURCHASING";
        }
    }
#endregion

#region ContactRefund

    [SchemaObject]
    public partial class ContactRefund : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// A refund needs at least one allocated artefact, so an empty list fails the array check.
        /// </summary>
        [SchemaArrayValue(documentedRequired: true, minItems:1, maxItems: Int32.MaxValue)]
        public IList<AllocatedArtefactRefund> allocated_artefacts { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string bank_account_id { get; set; }

        /// <summary>
        /// This rule matches ContactPayment.bank_reconciliation_id: it is optional, but an empty
        /// string fails when a value is given.
        /// </summary>
        [SchemaStringValue(minLength: 1, maxLength: 32)]
        public string bank_reconciliation_id { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string contact_id { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 10, stringPattern: @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        [SchemaStringValue(documentedRequired: true, minLength: 1, maxLength: 32)]
        public string id { get; set; }

        /// <summary>
        /// These allowed values come from ContactRefund.PaymentMethodId, which is separate from the
        /// payment copy even though the values are identical.
        /// </summary>
        [SchemaEnumValue(documentedRequired: false,
                    values: new String[] {
                                PaymentMethodId.CHECK,
                                PaymentMethodId.CASH,
                                PaymentMethodId.CREDIT_DEBIT,
                                PaymentMethodId.ELECTRONIC,
                                PaymentMethodId.ONLINE_PAYMENT
                                        })]
        public string payment_method_id { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 25, stringPattern: @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string reference { get; set; }

        [SchemaStringValue(minLength: 0, maxLength: 32)]
        public string tax_return_id { get; set; }

        /// <summary>
        /// The total uses the same numeric arguments as the payment total, including the 0.00 lower
        /// bound.
        /// </summary>
        [SchemaNumberValue(true, 0.00, Double.MaxValue, 0.01, true)]
        public decimal? total_amount { get; set; }

        /// <summary>
        /// Refunds accept only CUSTOMER_REFUND or VENDOR_REFUND, the two constants in the nested
        /// TransactionTypeId below.
        /// </summary>
        [SchemaEnumValue(documentedRequired: true, values: new String[] { TransactionTypeId.CUSTOMER_REFUND, TransactionTypeId.VENDOR_REFUND })]
        public string transaction_type_id { get; set; }

        public class TransactionTypeId
        {
            public const string CUSTOMER_REFUND = "CUSTOMER_REFUND";
            public const string VENDOR_REFUND = "VENDOR_REFUND";
        }

        public class PaymentMethodId
        {
            public const string CHECK = "CHECK";
            public const string CASH = "CASH";
            public const string CREDIT_DEBIT = "CREDIT_DEBIT";
            public const string ELECTRONIC = "ELECTRONIC";
            public const string ONLINE_PAYMENT = "ONLINE_PAYMENT";
        }
    }
#endregion
}
