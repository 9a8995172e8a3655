/*
 * An immutable status line for one transaction, with its amount also available as two-decimal
 * text.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class TransactionStatusItem
    {
        public string Id { get; }
        public string MatchId { get; }
        public string Description { get; }
        public string Type { get; }
        public decimal Amount { get; }

        public string FormattedAmount
        {
            // The format always shows two decimals and at least one integer digit, in the current
            // culture: 1234.5 gives "1234.50" and -0.5 gives "-0.50".
            get { return Amount.ToString("#0.00"); }
        }

        public TransactionStatusItem(string id, string matchId, string type, string description, decimal amount)
        {
            Id = id;
            MatchId = matchId;
            Type = type;
            Description = description;
            Amount = amount;
        }
    }
}
