/*
 * One mapping grid row: a fixed item, its options, a settable selected option and a read-only lock
 * flag.
 */
using System;
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IMappingRowItem
    {
        IIndexItem FixedItem { get; }
        IEnumerable<IIndexItem> OptionList { get; }
        IIndexItem SelectedOption { get; set; }
        Boolean SelectionLocked { get; }
    }
}
