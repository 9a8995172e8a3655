/*
 * Holds one row of a mapping grid: the fixed item being mapped, the options it can map to, and the
 * option currently chosen, which the grid control and its owner both set.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class MappingRowItem : IMappingRowItem
    {
        public MappingRowItem(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            FixedItem = fixedItem;
            OptionList = optionList;
        }

        public IIndexItem FixedItem { get; private set; }

        public IEnumerable<IIndexItem> OptionList { get; private set; }

        public IIndexItem SelectedOption { get; set; }

        public bool SelectionLocked
        {
            // The match is exact and case-sensitive, so only the tag text "True" locks the row;
            // "true" or "TRUE" leave it unlocked.
            get { return FixedItem.TagValue("OptionLocked") == "True"; }
        }
    }
}
