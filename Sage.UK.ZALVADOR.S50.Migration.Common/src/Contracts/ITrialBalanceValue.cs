namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// One account line of a trial balance, used to compare balances between source and target.
    /// </summary>
    public interface ITrialBalanceValue
    {
        /// <summary>
        /// A logical grouping that a specific value may belong to
        /// </summary>
        string GroupingTag { get; set; }

        /// <summary>
        /// The reference value of the Account
        /// </summary>
        string Reference { get; set; }

        /// <summary>
        /// Account textual name
        /// </summary>
        string Name { get; set; }

        /// <summary>
        /// Balance Information
        /// </summary>
        decimal Value { get; set; }
    }
}
