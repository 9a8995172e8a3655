using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// Ledger account object.
    /// </summary>

    [SchemaObject]
    public class LedgerAccounts : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Each constant's value is the same text as its name, and these strings are what the
        /// control_name enum accepts. A new control name must be added to the enumValues list on
        /// control_name and to one of the arrays in Groups, or it will be rejected or left out of
        /// the grouping.
        /// </summary>
        public class ControlName {
        /// <summary>
        /// Bank charges and interest control account.
        /// </summary>
            public const string BANK_CHARGES_AND_INTEREST = "BANK_CHARGES_AND_INTEREST";

            /// <summary>
            /// Drawings/equity control account.
            /// </summary>
            public const string DRAWINGS_EQUITY = "DRAWINGS_EQUITY";

            /// <summary>
            /// Opening balances control account.
            /// </summary>
            public const string OPENING_BALANCES = "OPENING_BALANCES";

            /// <summary>
            /// Other income control account.
            /// </summary>
            public const string OTHER_INCOME = "OTHER_INCOME";

            /// <summary>
            /// Owner invested control account.
            /// </summary>
            public const string OWN_INVEST = "OWN_INVEST";

            /// <summary>
            /// Profit or loss control account.
            /// </summary>
            public const string PROFIT_AND_LOSS = "PROFIT_AND_LOSS";

            /// <summary>
            /// PST control account, Purchase.
            /// </summary>
            public const string PST_COMMISSION = "PST_COMMISSION";

            /// <summary>
            /// Suspense/corrections control account.
            /// </summary>
            public const string SUSPENSE_CORRECTIONS = "SUSPENSE_CORRECTIONS";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_LIABILITY = "TAX_LIABILITY";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_LIABILITY_GST_HST = "TAX_LIABILITY_GST_HST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_LIABILITY_QST = "TAX_LIABILITY_QST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_PURCHASES_GST = "TAX_ON_PURCHASES_GST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_PURCHASES_QST = "TAX_ON_PURCHASES_QST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_SALES_BC = "TAX_ON_SALES_BC";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_SALES_GST = "TAX_ON_SALES_GST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_SALES_MB = "TAX_ON_SALES_MB";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_SALES_QST = "TAX_ON_SALES_QST";

            /// <summary>
            /// Tax control account.
            /// </summary>
            public const string TAX_ON_SALES_SK = "TAX_ON_SALES_SK";

            /// <summary>
            /// Purchase ledger control account.
            /// </summary>
            public const string TRADE_CREDITORS = "TRADE_CREDITORS";

            /// <summary>
            /// Sales ledger control account.
            /// </summary>
            public const string TRADE_DEBTORS = "TRADE_DEBTORS";

            /// <summary>
            /// Attachments control account.
            /// </summary>
            public const string ATTACHMENTS = "ATTACHMENTS";

            /// <summary>
            /// Employee costs control account.
            /// </summary>
            public const string EMPLOYEE_COSTS = "EMPLOYEE_COSTS";

            /// <summary>
            /// Employers NIC control account.
            /// </summary>
            public const string EMPLOYERS_NIC = "EMPLOYERS_NIC";

            /// <summary>
            /// Employers pension control account.
            /// </summary>
            public const string EMPLOYERS_PENSION = "EMPLOYERS_PENSION";

            /// <summary>
            /// Net wages control account.
            /// </summary>
            public const string NET_WAGES = "NET_WAGES";

            /// <summary>
            /// National insurance control account.
            /// </summary>
            public const string NI = "NI";

            /// <summary>
            /// Other deductions control account.
            /// </summary>
            public const string OTHER_DEDUCTIONS = "OTHER_DEDUCTIONS";

            /// <summary>
            /// PAYE control account.
            /// </summary>
            public const string PAYE = "PAYE";

            /// <summary>
            /// Pensions control account.
            /// </summary>
            public const string PENSION = "PENSION";

            /// <summary>
            /// Statutory adoption pay control account.
            /// </summary>
            public const string STATUTORY_ADOPTION_PAY = "STATUTORY_ADOPTION_PAY";

            /// <summary>
            /// Statutory maternity pay control account.
            /// </summary>
            public const string STATUTORY_MATERNITY_PAY = "STATUTORY_MATERNITY_PAY";

            /// <summary>
            /// Statutory paternity pay control account.
            /// </summary>
            public const string STATUTORY_PATERNITY_PAY = "STATUTORY_PATERNITY_PAY";

            /// <summary>
            /// Statutory sick pay control account.
            /// </summary>
            public const string STATUTORY_SICK_PAY = "STATUTORY_SICK_PAY";

            /// <summary>
            /// Student loan control account.
            /// </summary>
            public const string STUDENT_LOAN = "STUDENT_LOAN";

            /// <summary>
            /// Splits every ControlName constant into two lists: 20 mandatory plus 14 optional
            /// gives the 34 values accepted by control_name. Each name belongs in exactly one list,
            /// so moving a name means removing it from the other.
            /// </summary>
            public class Groups {
                /// <summary>
                /// These 20 names run from BANK_CHARGES_AND_INTEREST through TRADE_DEBTORS, in the
                /// same order as their declarations above. Keep this list matched to the first part
                /// of the control_name enumValues list when adding or removing one.
                /// </summary>
                public static string[] MandatoryControlAccounts = new string[] { 
                    BANK_CHARGES_AND_INTEREST, 
                    DRAWINGS_EQUITY, 
                    OPENING_BALANCES, 
                    OTHER_INCOME, 
                    OWN_INVEST, 
                    PROFIT_AND_LOSS, 
                    PST_COMMISSION, 
                    SUSPENSE_CORRECTIONS, 
                    TAX_LIABILITY, 
                    TAX_LIABILITY_GST_HST, 
                    TAX_LIABILITY_QST, 
                    TAX_ON_PURCHASES_GST, 
                    TAX_ON_PURCHASES_QST, 
                    TAX_ON_SALES_BC, 
                    TAX_ON_SALES_GST, 
                    TAX_ON_SALES_MB, 
                    TAX_ON_SALES_QST, 
                    TAX_ON_SALES_SK, 
                    TRADE_CREDITORS, 
                    TRADE_DEBTORS 
                };                 
                 
                /// <summary>
                /// These 14 names run from ATTACHMENTS through STUDENT_LOAN: the attachments
                /// account and the payroll and statutory pay accounts. They are accepted by
                /// control_name just like the mandatory ones, and the split between the two lists
                /// is kept only here.
                /// </summary>
                public static string[] OptionalControlAccounts = new string[] { 
                    ATTACHMENTS, 
                    EMPLOYEE_COSTS, 
                    EMPLOYERS_NIC, 
                    EMPLOYERS_PENSION, 
                    NET_WAGES, 
                    NI, 
                    OTHER_DEDUCTIONS, 
                    PAYE, 
                    PENSION, 
                    STATUTORY_ADOPTION_PAY, 
                    STATUTORY_MATERNITY_PAY, 
                    STATUTORY_PATERNITY_PAY, 
                    STATUTORY_SICK_PAY, 
                    STUDENT_LOAN 
                };                 
            }
        }

        /// <summary>
        /// The ledger account's control name if this account is a default control account.
        /// </summary>
        [SchemaEnumValue(isMandatory: false, enumValues : new[] { ControlName.BANK_CHARGES_AND_INTEREST, ControlName.DRAWINGS_EQUITY, ControlName.OPENING_BALANCES, ControlName.OTHER_INCOME, ControlName.OWN_INVEST, ControlName.PROFIT_AND_LOSS, ControlName.PST_COMMISSION, ControlName.SUSPENSE_CORRECTIONS, ControlName.TAX_LIABILITY, ControlName.TAX_LIABILITY_GST_HST, ControlName.TAX_LIABILITY_QST, ControlName.TAX_ON_PURCHASES_GST, ControlName.TAX_ON_PURCHASES_QST, ControlName.TAX_ON_SALES_BC, ControlName.TAX_ON_SALES_GST, ControlName.TAX_ON_SALES_MB, ControlName.TAX_ON_SALES_QST, ControlName.TAX_ON_SALES_SK, ControlName.TRADE_CREDITORS, ControlName.TRADE_DEBTORS, ControlName.ATTACHMENTS, ControlName.EMPLOYEE_COSTS, ControlName.EMPLOYERS_NIC, ControlName.EMPLOYERS_PENSION, ControlName.NET_WAGES, ControlName.NI, ControlName.OTHER_DEDUCTIONS, ControlName.PAYE, ControlName.PENSION, ControlName.STATUTORY_ADOPTION_PAY, ControlName.STATUTORY_MATERNITY_PAY, ControlName.STATUTORY_PATERNITY_PAY, ControlName.STATUTORY_SICK_PAY, ControlName.STUDENT_LOAN })]
        public string control_name { get; set; }

        /// <summary>
        /// The ledger account's display name.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 200, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))" )]
        public string display_name { get; set; }

        /// <summary>
        /// The ledger account's GIFI (Government Index for Financial Information) code as prescribed to a Canadian company by the Canada Revenue Agency (CRA).
        /// </summary>        
        [SchemaStringValue(minLength : 4, maxLength : 4, regex : "^[1-9][0-9]*$", isMandatory: false )]
        public string gifi_code { get; set; }

        /// <summary>
        /// A specified identifier for the ledger account to be created.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 32 )]
        public string id { get; set; }

        /// <summary>
        /// A flag indicating whether the ledger account is visible in the chart of accounts.
        /// </summary>
        [SchemaValue(isMandatory: true )]
        public bool? included_in_chart { get; set; }

        /// <summary>
        /// A direct line to the type associated with this account.
        /// </summary>
        [SchemaEnumValue(isMandatory: true, enumValues : new[] { LedgerAccountTypeId.SALES, LedgerAccountTypeId.OTHER_INCOME, LedgerAccountTypeId.DIRECT_EXPENSES, LedgerAccountTypeId.OVERHEADS, LedgerAccountTypeId.DEPRECIATION, LedgerAccountTypeId.CURRENT_ASSETS, LedgerAccountTypeId.FIXED_ASSETS, LedgerAccountTypeId.FUTURE_ASSETS, LedgerAccountTypeId.BANK, LedgerAccountTypeId.CURRENT_LIABILITY, LedgerAccountTypeId.FUTURE_LIABILITY, LedgerAccountTypeId.EQUITY, LedgerAccountTypeId.LINE_OF_CREDIT })]
        public string ledger_account_type_id { get; set; }
        /// <summary>
        /// These are the 13 allowed values for ledger_account_type_id, which is mandatory, so every
        /// ledger account must carry one of them. A new type has to be added both here and to that
        /// property's enumValues list.
        /// </summary>
        public class LedgerAccountTypeId {
            public const string SALES = "SALES";

            /// <summary>
            /// This holds the same text as ControlName.OTHER_INCOME, but the two constants feed
            /// different properties and are checked against separate lists, so changing one does
            /// not change the other.
            /// </summary>
            public const string OTHER_INCOME = "OTHER_INCOME";

            public const string DIRECT_EXPENSES = "DIRECT_EXPENSES";

            public const string OVERHEADS = "OVERHEADS";

            public const string DEPRECIATION = "DEPRECIATION";

            public const string CURRENT_ASSETS = "CURRENT_ASSETS";

            public const string FIXED_ASSETS = "FIXED_ASSETS";

            public const string FUTURE_ASSETS = "FUTURE_ASSETS";

            /// <summary>
            /// Account type for bank ledger accounts.
            /// </summary>
            public const string BANK = "BANK";

            public const string CURRENT_LIABILITY = "CURRENT_LIABILITY";

            public const string FUTURE_LIABILITY = "FUTURE_LIABILITY";

            public const string EQUITY = "EQUITY";

            /// <summary>
            /// Account type for lines of credit, listed last in the enumValues list for
            /// ledger_account_type_id.
            /// </summary>
            public const string LINE_OF_CREDIT = "LINE_OF_CREDIT";
        }

        /// <summary>
        /// The ledger account's name.
        /// </summary>
        [SchemaStringValue(minLength : 0, maxLength : 200, regex : "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))" )]
        public string name { get; set; }

        /// <summary>
        /// A unique nominal code for the ledger account.
        /// </summary>
        [SchemaStringValue(minLength : 1, maxLength : 2147483647, regex : "^[0-9]*\\S$" )]
        public string nominal_code { get; set; }

        /// <summary>
        /// A flag indicating whether the ledger account will show as a category for bills.
        /// </summary>
        [SchemaValue(isMandatory: false )]
        public bool? visible_in_expenses { get; set; }

        /// <summary>
        /// A flag indicating whether the ledger account will show as a category for other spending money transactions.
        /// </summary>
        [SchemaValue(isMandatory: false )]
        public bool? visible_in_other_payments { get; set; }

        /// <summary>
        /// A flag indicating whether the ledger account will show as a category for other receiving money transactions.
        /// </summary>
        [SchemaValue(isMandatory: false )]
        public bool? visible_in_other_receipts { get; set; }

        /// <summary>
        /// A flag indicating whether the ledger account will show as a category for invoices.
        /// </summary>
        [SchemaValue(isMandatory: false )]
        public bool? visible_in_sales { get; set; }
    }
}
