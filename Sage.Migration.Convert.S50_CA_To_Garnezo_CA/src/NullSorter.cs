/*
 * Returns the option list unchanged and in its given order, ignoring the fixed item.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class NullSorter : ISortingStrategy
    {
        public IEnumerable<IIndexItem> Sort(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            return optionList;
        }
    }
}
