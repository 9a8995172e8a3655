/*
 * Proposes a default tax-rate mapping by pairing each fixed item with an option whose Rate tag
 * lists the fixed item's rate. Among rate matches, the first one that also matches on Province or
 * Code wins. Otherwise the last rate match is used, and when nothing matches on rate the fixed
 * item maps to a new UnmappedIndexItem. Option tags may hold several comma-separated entries, and
 * these are compared case-insensitively.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class TaxRateMappingStrategy : IMappingStrategy
    {
        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
            IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin = null)
        {
            var mappings = new Dictionary<IIndexItem, IIndexItem>();
            // Materialized once because GetMapping walks the options again for every fixed item.
            var possibleOptions = optionList.ToList();

            foreach (var fixedItem in fixedList)
            {
                var defaultItem = GetMapping(fixedItem, possibleOptions);
                // Every fixed item receives an entry, mapped or unmapped.
                mappings[fixedItem] = defaultItem;
            }
            return mappings;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            // No option is filtered out for any fixed item.
            return true;
        }

        public void RefreshDependOnMappings()
        {
        }
        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            IIndexItem residualMatch = null;
            IIndexItem provinceMatch = null;
            IIndexItem TaxCodeMatch = null;

            foreach (var optionsItem in optionList)
            {
                var rateMatches = this.GetMatchList(optionsItem, "Rate");
                var provincematches = this.GetMatchList(optionsItem, "Province");
                var taxcode = this.GetMatchList(optionsItem, "Code");

                // Example: for a fixed item with Rate 5 and Province ON, an option A with Rate 5
                // and Province BC only sets residualMatch, and a later option B with Rate 5,13 and
                // Province ON is returned at once.
                if (HasMatchingTagItem(fixedItem.TagValue("Rate"), rateMatches))
                {
                    residualMatch = optionsItem;
                    if (HasMatchingTagItem(fixedItem.TagValue("Province"), provincematches))
                    {
                        provinceMatch = optionsItem;
                    }

                    if (HasMatchingTagItem(fixedItem.TagValue("Code"), taxcode))
                    {
                        TaxCodeMatch = optionsItem;
                    }

                    if (provinceMatch != null || TaxCodeMatch != null)
                    {
                        return optionsItem;
                    }
                }
            }
            // residualMatch is overwritten by each rate match, so this is the last one found.
            return residualMatch ?? new UnmappedIndexItem();
        }

        private IEnumerable<string> GetMatchList(IIndexItem item, string tagname)
        {
            if (!item.HasTag(tagname))
            {
                return new string[] { };
            }

            // The whole value is trimmed and then split on commas, so "5,13" yields "5" and "13".
            var matchList = item.TagValue(tagname).Trim().Split(',');
            return matchList;
        }
        private bool HasMatchingTagItem(string tagValueToMatch, IEnumerable<string> words)
        {
            // An option without the tag gives an empty list, which never matches.
            return words.Any(word => string.Equals(word, tagValueToMatch, System.StringComparison.CurrentCultureIgnoreCase));
        }
    }
}
