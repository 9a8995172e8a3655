/*
 * Gathers the target control account names as string constants; because they are const, their
 * values are copied into every assembly that uses them, so changing one requires rebuilding those
 * assemblies.
 */
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources
{
    /// <summary>
    /// Display names of the target control accounts, one per control name.
    /// </summary>
    public static class ControlAccounts
    {
        public const string TRADE_DEBTORS = "Trade Debtors";
        public const string TRADE_CREDITORS = "Trade Creditors";
        public const string TAX_LIABILITY = "Tax Liability";
        /// <summary>
        /// Sales and purchases each get a GST account and a QST account, each paired with a
        /// liability account; BC, SK and MB appear only on the sales side.
        /// </summary>
        public const string TAX_ON_SALES_GST = "Tax on Sales GST";
        public const string TAX_ON_PURCHASES_GST = "Tax on Purchases GST";
        public const string TAX_LIABILITY_GST_HST = "Tax Liability GST/HST";
        public const string TAX_ON_SALES_BC = "Tax on Sales BC";
        public const string TAX_ON_SALES_SK = "Tax on Sales SK";
        public const string TAX_ON_SALES_MB = "Tax on Sales MB";
        public const string TAX_ON_SALES_QST = "Tax on Sales QST";
        public const string TAX_ON_PURCHASES_QST = "Tax on Purchases QST";
        public const string TAX_LIABILITY_QST = "Tax Liability QST";
        /// <summary>
        /// The apostrophe is part of the stored name.
        /// </summary>
        public const string OWN_INVEST = "Owner's Investment";
        public const string DRAWINGS_EQUITY = "Drawings";
        public const string PROFIT_AND_LOSS = "Profit and Loss";
        public const string PST_COMMISSION = "PST Commission";
        public const string BANK_CHARGES_AND_INTEREST = "Bank Charges and Interest";
        public const string OPENING_BALANCES = "Opening Balances";
        public const string SUSPENSE_CORRECTIONS = "Suspense Corrections";
    }
}
