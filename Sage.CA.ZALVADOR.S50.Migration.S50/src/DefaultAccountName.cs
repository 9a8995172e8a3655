/*
 * Holds fixed string keys for the default ledger roles, such as bank charges, discounts, freight,
 * exchange, control accounts, retained earnings, adjustment and prepayments. Each constant's value
 * is the same text as its identifier.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Define default account name
    /// </summary>
    public class DefaultAccountName
    {
        /// <summary>
        /// These are const strings, so callers compiled against them embed the literal text, and
        /// changing a value changes what those callers store or match.
        /// </summary>
        public const string BANK_CHARGES = "BANK_CHARGES";
        public const string BANK_INTEREST_REV = "BANK_INTEREST_REV";
        public const string SALES_DISCOUNT = "SALES_DISCOUNT";
        public const string PURCHASE_DISCOUNT = "PURCHASE_DISCOUNT";
        public const string FREIGHT_REVENUE = "FREIGHT_REVENUE";
        public const string FREIGHT_EXPENSE = "FREIGHT_EXPENSE";
        public const string CURRENCY_EXCHANGE = "CURRENCY_EXCHANGE";
        public const string SALES = "SALES";
        public const string ACCOUNT_PAYABLE ="ACCOUNT_PAYABLE";
        public const string ACCOUNT_RECEIVABLE = "ACCOUNT_RECEIVABLE";
        public const string RETAINED_EARNING = "RETAINED_EARNING";
        public const string ADJUSTMENT = "ADJUSTMENT";
        public const string RECEIVABLE_DEPOSITS_AND_PREPAID = "RECEIVABLE_DEPOSITS_AND_PREPAID";
        public const string PAYABLE_PREPAYMENT_AND_PREPAID = "PAYABLE_PREPAYMENT_AND_PREPAID";
    }
}
