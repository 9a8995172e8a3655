using System;
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    // Implements the MatchOn (keyword) technique, to move good matches to the top.
    // The MatchOn tag value is lower-cased and split on commas into keywords.
    // This Sort routine moves the options whose description contains one of the keywords to the top.
    // The rest of the list entries appear after the matching entries in the same order as the original list.

    public class OptionKeywordSorter : ISortingStrategy
    {

        public IEnumerable<IIndexItem> Sort(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            // ArgumentException is used rather than ArgumentNullException.
            if (fixedItem == null)
            {
                throw new ArgumentException("fixedItem parameter was null");
            }

            if (optionList == null)
            {
                throw new ArgumentException("optionList parameter was null");
            }

            return MoveMatchesToTop(optionList.ToList(), WordsToMatch(fixedItem));
        }

        private IEnumerable<string> WordsToMatch(IIndexItem item)
        {
            if (!item.HasTag("MatchOn"))
            {
                return new string[] { };
            }

            // Lower-cased so that matching is case-insensitive. Only the whole value is trimmed,
            // not each keyword.
            string value = item.TagValue("MatchOn").ToLower().Trim();

            return value.Split(',');
        }

        private IEnumerable<IIndexItem> MoveMatchesToTop(IEnumerable<IIndexItem> inputList, IEnumerable<string> wordsToMatch)
        {
            var moved = 0;
            var resultList = inputList.ToList();
            var matchTags = wordsToMatch.ToList();

            // Without keywords the copy is returned in its original order.
            if (matchTags.Count == 0)
            {
                return resultList;
            }

            // Walks from the end and stops at the block of items already moved to the front.
            for (int i = resultList.Count - 1; i >= moved; i--)
            {
                IIndexItem itemToMove = resultList[i];
                if (!HasMatchingWords(itemToMove, matchTags))
                {
                    continue;
                }

                resultList.RemoveAt(i);
                resultList.Insert(0, itemToMove);
                // Removing an item and inserting it at the front shifts the unchecked items up by
                // one, so i is kept in place. For example, with [a*, b, c*] the result is [a*, c*,
                // b]: matches keep their original relative order.
                i++;
                moved++;
            }

            return resultList;
        }

        private bool HasMatchingWords(IIndexItem item, IEnumerable<string> words)
        {
            // A match is any substring, for example "bank" matches "Bank Charges".
            return words.Any(word => item.Description.ToLower().Contains(word));
        }
    }
}
