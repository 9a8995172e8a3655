/*
 * Sixteen string constants, each a snake_case setting name ending in _ledger_account_id paired
 * with a readable account name. Because they are const, their text is compiled into the code that
 * uses them, so a changed value reaches that code only when it is rebuilt.
 */
namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources
{
    /// <summary>
    /// Display names of the target default ledger accounts, one per business setting. The
    /// default-account mapper also matches the accounts to create by these names.
    /// </summary>
    public static class DefaultAccounts
    {
        /// <summary>
        /// This text is identical to LedgerAccountType.SALES, so comparing strings alone cannot
        /// tell this account from that account type.
        /// </summary>
        public const string sales_ledger_account_id = "Sales";
        public const string sales_discount_ledger_account_id = "Sales Discount";
        public const string carriage_ledger_account_id = "Carriage";
        public const string purchase_ledger_account_id = "Purchase";
        public const string purchase_discount_ledger_account_id = "Purchase Discount";
        public const string other_receipt_ledger_account_id = "Other Receipt";
        public const string other_payment_ledger_account_id = "Other Payment";
        public const string customer_receipt_discount_ledger_account_id = "Customer Receipt Discount";
        public const string vendor_payment_discount_ledger_account_id = "Vendor Payment Discount";
        public const string bank_interest_received_ledger_account_id = "Bank Interest Received";
        public const string bank_interest_charges_paid_ledger_account_id = "Bank Interest Charges Paid";
        /// <summary>
        /// "Product Sales" and "Service Sales" are separate names from "Sales", so matching by
        /// exact name gives each of them its own account.
        /// </summary>
        public const string product_sales_ledger_account_id = "Product Sales";
        public const string product_purchase_ledger_account_id = "Product Purchase";
        public const string service_sales_ledger_account_id = "Service Sales";
        public const string exchange_rate_gains_ledger_account_id = "Exchange Rate Gains";
        public const string exchange_rate_losses_ledger_account_id = "Exchange Rate Losses";
    }
}
