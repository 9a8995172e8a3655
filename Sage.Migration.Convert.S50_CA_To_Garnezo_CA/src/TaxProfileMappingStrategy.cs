/*
 * Maps each source tax profile to the first option tax profile whose match words occur in the
 * source profile's name. GetMapping walks the options in order, splits each one's MatchWords tag
 * on commas, and checks whether the fixed item's Name contains any of the pieces. Every option is
 * a candidate and no state is kept between calls.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class TaxProfileMappingStrategy : IMappingStrategy
    {

        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
         IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin = null)
        {
            var retValue = new Dictionary<IIndexItem, IIndexItem>();
            // convert this re-used parameter to list in case compiler generate this variable more than twice, that will be performence issue
            var optionItems = optionList.ToList();

            foreach (var fixedItem in fixedList)
            {
                var mapping = GetMapping(fixedItem, optionItems);
                // A fixed item listed twice keeps the mapping from its last occurrence.
                retValue[fixedItem] = mapping;
            }

            return retValue;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            return true;
        }

        public void RefreshDependOnMappings()
        {
        }

        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            foreach (var item in optionList)
            {
                var matchLists = GetMatchList(item, "MatchWords");

                // Option order decides ties: with Name "GST 5%", an option whose MatchWords are
                // "GST,HST" is taken if it comes first.
                if (HasMatchingTagItem(fixedItem.TagValue("Name"), matchLists))
                {
                    return item;
                }
            }

            return new UnmappedIndexItem();
        }

        private IEnumerable<string> GetMatchList(IIndexItem item, string tagname)
        {
            if (!item.HasTag(tagname))
            {
                return new string[0];
            }

            // A tag present with a null value yields null, which HasMatchingTagItem treats as no
            // match.
            return item.TagValue(tagname)?.Trim().Split(',');
        }

        private bool HasMatchingTagItem(string tagValueToMatch, IEnumerable<string> words)
        {
            if (words == null || words.Count() == 0 || string.IsNullOrEmpty(tagValueToMatch))
            {
                return false;
            }
            // Contains compares ordinally and is case-sensitive, unlike the default-account
            // keyword match.
            return words.Any(word => tagValueToMatch.Contains(word));
        }
    }
}
