using System.Collections.Generic;
using System.Linq;

using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList
{
    /// <summary>
    /// Values are keyed by Reference, so adding one with an existing reference replaces the earlier
    /// value.
    /// </summary>
    public class TrialBalanceValueList : ITrialBalanceValueList
    {
        readonly Dictionary<string, ITrialBalanceValue> _trialBalanceValues = new Dictionary<string, ITrialBalanceValue>();

        #region ITrialBalanceValueList Members
        /// <summary>
        /// Adds a TrialBalanceValue to the collection
        /// </summary>
        /// <param name="trialBalanceValue">A TrialBalanceValue object containing Reference, Name Values for this TrialBalanceValue</param>
        public ITrialBalanceValue Add(ITrialBalanceValue trialBalanceValue)
        {
            // A null Reference throws. A duplicate overwrites silently, and the stored item is
            // returned.
            _trialBalanceValues[trialBalanceValue.Reference] = trialBalanceValue;
            return _trialBalanceValues[trialBalanceValue.Reference];
        }

        /// <summary>
        /// Adds a TrialBalanceValue to the collection
        /// </summary>
        /// <param name="reference">Reference of the ITrialBalanceValue</param>
        /// <param name="name">Name of the ITrialBalanceValue</param>
        /// <param name="value">Value of the ITrialBalanceValue</param>
        public ITrialBalanceValue Add(string reference, string name, decimal value)
        {
            TrialBalanceValue trialBalanceValue = new TrialBalanceValue(reference, name, value);
            return this.Add(trialBalanceValue);
        }

        /// <summary>
        /// Adds a TrialBalanceValue to the collection
        /// </summary>
        /// <param name="reference">Reference of the ITrialBalanceValue</param>
        /// <param name="name">Name of the ITrialBalanceValue</param>
        /// <param name="value">Value of the ITrialBalanceValue</param>
        /// <param name="groupingTag">GroupingTag of the ITrialBalanceValue</param>
        public ITrialBalanceValue Add(string reference, string name, decimal value, string groupingTag)
        {
            TrialBalanceValue trialBalanceValue = new TrialBalanceValue(reference, name, value, groupingTag);
            return this.Add(trialBalanceValue);
        }

        /// <summary>
        /// Retrieves an ITrialBalanceValue from the collection
        /// </summary>
        /// <param name="key">The key to the ITrialBalanceValue</param>
        public ITrialBalanceValue GetValue(string key)
        {
            ITrialBalanceValue returnValue;

            // Returns null for an unknown key rather than throwing. A null key still throws.
            if (_trialBalanceValues.TryGetValue(key, out returnValue))
            {
                return returnValue;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns a list containing the keys for each TrialBalanceValue in the TrialBalanceValueList
        /// </summary>
        public IEnumerable<string> ListOfKeys()
        {
            // Deferred iteration: changing the list while enumerating these keys throws.
            foreach (string key in _trialBalanceValues.Keys)
            {
                yield return key;
            }
        }

        /// <summary>
        /// Returns a count for the number of TrialBalanceValue objects in the TrialBalanceValueList
        /// </summary>
        public int Count()
        {
            return _trialBalanceValues.Count;
        }
        #endregion
    }
}
