using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// Trial balance lines held by key, so totals can be compared line by line.
    /// </summary>
    public interface ITrialBalanceValueList
    {
        ITrialBalanceValue Add(ITrialBalanceValue trialBalanceValue);

        ITrialBalanceValue Add(string reference, string name, decimal value);
        ITrialBalanceValue Add(string reference, string name, decimal value, string groupingTag);
        /// <summary>
        /// Looks up a line by one of the keys returned by ListOfKeys.
        /// </summary>
        ITrialBalanceValue GetValue(string key);

        /// <summary>
        /// Return an enumerable collection of keys
        /// </summary>
        IEnumerable<string> ListOfKeys();

        /// <summary>
        /// Count the number of items in the Collection
        /// </summary>
        int Count();
    }
}
