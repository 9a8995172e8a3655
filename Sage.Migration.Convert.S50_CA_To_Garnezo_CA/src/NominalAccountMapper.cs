/*
 * Shared base for account-class mappers: subclasses supply the category code, and the base finds
 * the option whose Code tag equals it.
 */
using System;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public abstract class NominalAccountMapper : INominalAccountMapper
    {
        public abstract string GetS1AccountCategoryCode(string s50AccountClass);

        public IIndexItem GetMatchingOption(string categoryCode, System.Collections.Generic.IEnumerable<IIndexItem> optionList)
        {
            // The comparison ignores case under the current culture; the first match wins, and the
            // result is null when nothing matches.
            return optionList.FirstOrDefault(option => string.Equals(categoryCode, option.TagValue("Code"), StringComparison.CurrentCultureIgnoreCase));
        }
    }
}
