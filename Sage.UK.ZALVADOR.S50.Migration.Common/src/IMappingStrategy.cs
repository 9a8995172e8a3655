/*
 * Mapping strategy contract that builds a default mapping, decides whether an option may pair with
 * a fixed item, and refreshes dependent mappings.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IMappingStrategy
        {
        /// <summary>
        /// Receives the conversion plugin alongside both lists and returns an IDictionary keyed by
        /// IIndexItem.
        /// </summary>
        IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList, IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin);
        Boolean IncludeItem(IIndexItem fixedItem, IIndexItem optionItem);
        void RefreshDependOnMappings();
        }
    }
