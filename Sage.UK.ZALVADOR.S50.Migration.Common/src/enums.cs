using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Welcome starts at 1, so default(EPages) is 0 and names no page; the numbering of every later
    /// page follows from their order.
    /// </summary>
    public enum EPages
    { 
        Welcome = 1,
        DefaultAccounts, 
        Dept, 
        CsvSourceFile, 
        ChooseTargetFolder, 
        CompanySelection, 
        CompanyLogin, 
        VATMapping, 
        QuestionMapping, 
        ConfirmSC, 
        ControlAccounts, 
        SelectSource, 
        Progress, 
        CompanySettings, 
        CompletedSC, 
        BackupFileLogin, 
        BackupXmlOutputLocation, 
        RequestCompanyInfo, 
        Empty 
    };

    public enum CsvImportArea
    {
        /// <summary>
        /// Specifies transactions
        /// </summary>
        [System.ComponentModel.Description("#StatusCsvImportArea_Transactions#")]
        Transactions = 0,
        /// <summary>
        /// if the data is for Trial Balance
        /// </summary>
        [System.ComponentModel.Description("#StatusCsvImportArea_TrialBalance#")]
        TrialBalance
    }

    /// <summary>
    /// End comes last, so it can mark the end of the sequence; new mapping types belong before it.
    /// </summary>
    public enum EMappingType
    {
        TaxRatesForUk,
        TaxRatesForIreland,
        VAT,
        MigrationOptions,
        Departments,
        ControlAccounts,
        DefaultAccounts,
        SalesTaxes,
        End,
        /// <summary>
        /// The mapping types of the Sage 50 CA source (ledger accounts, departments, tax rates),
        /// from NominalAccount up to LastMappingItem.
        /// </summary>
        NominalAccount,
        Department,
        TaxRates,
        LastMappingItem
    };

    public enum HeaderTypes
    {
        /// <summary>
        /// Normalized headers, suitable for end-users
        /// </summary>
        FriendlyName,

        /// <summary>
        /// API-compatible headers, suitable for developers
        /// </summary>
        ApiName
    }


    /// <summary>
    /// Various properties of the columns in the mapping worksheet
    /// </summary>
    public enum EMappingColumn
    {
        /// <summary>
        /// These values are column indexes in the mapping worksheet, so their order must match the
        /// column order.
        /// </summary>
        ID = 0,
        Source,
        Destination
    };
}
