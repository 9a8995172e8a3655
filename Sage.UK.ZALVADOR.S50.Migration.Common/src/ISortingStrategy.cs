/*
 * Orders an option list for one given fixed item and returns an IIndexItem sequence.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ISortingStrategy
    {
        IEnumerable<IIndexItem> Sort(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList);
    }
}
