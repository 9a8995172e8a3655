/*
 * Holds nineteen fixed display names for control accounts. Each is a compile-time string constant,
 * so every use is copied into the calling assembly at build time, and a change here needs those
 * callers rebuilt.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Names of the control accounts listed by the control account provider; the number in each
    /// member name is the SdoControlTypes value of the account.
    /// </summary>
    public static class CtlAccounts
    {
        /// <summary>
        /// The member names run ca0, then ca02 to ca19; no member carries 01.
        /// </summary>
        public const string ca0DefaultPurchase = "Default Purchase";
        public const string ca02DebtorsControl = "Debtors Control";
        public const string ca03CreditorsControl = "Creditors Control";
        public const string ca04DefaultBank = "Default Bank";
        /// <summary>
        /// The two VAT names differ only in their last word; VAT Liability at 18 is a separate
        /// account.
        /// </summary>
        public const string ca05VATonSales = "VAT on Sales";
        public const string ca06VATonPurchase = "VAT on Purchase";
        public const string ca07SalesDiscount = "Sales Discount";
        public const string ca08PurchaseDiscount = "Purchase Discount";
        public const string ca09RetainedEarnings = "Retained Earnings";
        public const string ca10DefaultSales = "Default Sales";
        public const string ca11Accruals = "Accruals";
        public const string ca12Prepayments = "Prepayments";
        public const string ca13BadDebts = "Bad Debts";
        public const string ca14Mispostings = "Mispostings";
        public const string ca15Suspense = "Suspense";
        public const string ca16CreditCharges = "Credit Charges";
        public const string ca17ExchangeRateVariance = "Exchange Rate Variance";
        public const string ca18VATLiability = "VAT Liability";
        public const string ca19ManualAdjustments = "Manual Adjustments";
    }
}
