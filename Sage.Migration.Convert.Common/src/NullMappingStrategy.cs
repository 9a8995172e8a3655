/*
 * A mapping strategy that proposes no default mapping: it returns an empty dictionary whatever it
 * is given, and accepts every option for every fixed item.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.Common
{
    public class NullMappingStrategy : IMappingStrategy
    {
        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
            IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin = null)
        {
            return new Dictionary<IIndexItem, IIndexItem>();
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            return true;
        }

        public void RefreshDependOnMappings()
        {
            throw new System.NotImplementedException();
        }

    }
}
