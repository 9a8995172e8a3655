/*
 * Holds one trial balance entry: a reference, a display name, a decimal amount and an optional
 * grouping tag. The three-argument constructor chains to the full one with an empty grouping tag,
 * and the parameterless one leaves the strings null and Value zero.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;


namespace Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList
{
    #region TrialBalanceValue Class
    public class TrialBalanceValue : ITrialBalanceValue
    {
        public TrialBalanceValue() { }

        /// <summary>
        /// The tag is set to an empty string rather than null, so callers that test for an empty
        /// tag see these entries as untagged.
        /// </summary>
        public TrialBalanceValue(string reference, string name, decimal value)
            : this(reference, name, value, string.Empty)
        { }

        public TrialBalanceValue(string reference, string name, decimal value, string groupingTag)
        {
            Reference = reference;
            Name = name;
            Value = value;
            GroupingTag = groupingTag;
        }

        #region ITrialBalanceValue Members
        public string GroupingTag
        {
            get;
            set;
        }

        public string Reference
        {
            get;
            set;
        }

        public string Name
        {
            get;
            set;
        }

        public decimal Value
        {
            get;
            set;
        }
        #endregion
    }
    #endregion
}
