using System.ComponentModel;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum StatusArea
    {
        /// <summary>
        /// Each Description holds a hash-wrapped key, which reads as a lookup for display text
        /// rather than the text itself.
        /// </summary>
        [Description("#StatusArea_Configuration#")]
        Configuration,
        [Description("#StatusArea_Company#")]
        Company,
        [Description("#StatusArea_Exporter#")]
        Exporter,
        [Description("#StatusArea_RecordsMigrated#")]
        RecordsMigrated,
        [Description("#StatusArea_Mappings#")]
        Mappings,
        [Description("#StatusArea_VAT#")]
        VAT,
        [Description("#StatusArea_Currencies#")]
        Currencies,
        [Description("#StatusArea_Departments#")]
        Departments,
        [Description("#StatusArea_ControlAccounts#")]
        ControlAccounts,
        [Description("#StatusArea_NominalLedger#")]
        NominalLedger,
        /// <summary>
        /// COA and NominalLedger are separate areas.
        /// </summary>
        [Description("#StatusArea_COA#")]
        COA,
        /// <summary>
        /// Currency and Currencies are both members with separate keys.
        /// </summary>
        [Description("#StatusArea_Currency#")]
        Currency,
        [Description("#StatusArea_Customers#")]
        Customers,
        [Description("#StatusArea_CustomerAddresses#")]
        CustomerAddresses,
        [Description("#StatusArea_Suppliers#")]
        Suppliers,
        [Description("#StatusArea_SupplierAddresses#")]
        SupplierAddresses,
        [Description("#StatusArea_BankAccounts#")]
        BankAccounts,
        [Description("#StatusArea_ProductGroups#")]
        ProductGroups,
        [Description("#StatusArea_Products#")]
        Products,
        [Description("#StatusArea_Attachments#")]
        Attachments,
        [Description("#StatusArea_Transactions#")]
        Transactions,
        [Description("#StatusArea_OpeningBalances#")]
        OpeningBalances,
        [Description("#StatusArea_General#")]
        General,
        [Description("#StatusArea_Profiling#")]
        Profiling,
        [Description("#StatusArea_PaymentTerms#")]
        PaymentTerms,
        [Description("#StatusArea_Employees#")]
        Employees,
        [Description("#StatusArea_Security#")]
        Security,
        [Description("#StatusArea_CsvImport#")]
        CsvImport,
        [Description("#StatusArea_SalesTax#")]
        SalesTax,
        [Description("#StatusArea_CustomField#")]
        CustomField,
        /// <summary>
        /// Last member; add new areas after it to keep existing ordinals.
        /// </summary>
        [Description("#StatusArea_ErrorAndWarningCount#")]
        ErrorAndWarningCount
        }
    }
