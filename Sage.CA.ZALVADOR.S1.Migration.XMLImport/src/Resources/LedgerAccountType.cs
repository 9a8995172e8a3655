/*
 * Thirteen const strings naming account types; as with any const, callers compile the text in and
 * pick up a change only when rebuilt.
 */
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources
{
    /// <summary>
    /// Display names of the target ledger account types.
    /// </summary>
    public static class LedgerAccountType
    {
        public const string CURRENT_ASSETS = "Current Assets";
        public const string BANK = "Bank";
        public const string FIXED_ASSETS = "Fixed Assets";
        public const string FUTURE_ASSETS = "Future Assets";
        public const string CURRENT_LIABILITY = "Current Liability";
        public const string FUTURE_LIABILITY = "Future Liability";
        public const string LINE_OF_CREDIT = "Line of Credit";
        public const string EQUITY = "Equity";
        /// <summary>
        /// This is the same text as DefaultAccounts.sales_ledger_account_id.
        /// </summary>
        public const string SALES = "Sales";
        public const string OTHER_INCOME = "Other Income";
        public const string OVERHEADS = "Overheads";
        public const string DIRECT_EXPENSES = "Direct Expenses";
        public const string DEPRECIATION = "Depreciation";
    }
}
