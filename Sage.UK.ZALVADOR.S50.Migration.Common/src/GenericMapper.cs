/*
 * Backs a two-column mapping grid between keys from a source provider and a target provider. One
 * side is the fixed list of rows and the other supplies the choices, swapped when swapListsInGrid
 * is set. The option list always starts with an unmapped entry, optionally followed by a
 * create-new entry, then the other side's keys. Mappings are built lazily by the mapping strategy,
 * keyed by fixed-side items. Per-row choices are filtered by the strategy's IncludeItem and
 * ordered by the sorter. UpdateMapping() re-checks every mapping after dependencies refresh and
 * resets any that no longer qualify to unmapped.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class GenericMapper : IGenericMapper
    {
        private readonly bool _swapListsInGrid;
        private readonly bool _includeCreateNewItem;
        /// <summary>
        /// This stays null until ApplyDefaultMapping runs or Mappings is read. UnmappedItemCount,
        /// both UpdateMapping overloads and SelectedItem dereference it directly, so Mappings must
        /// be touched first.
        /// </summary>
        private IDictionary<IIndexItem, IIndexItem> _mappings;
        private IEnumerable<IIndexItem> _sourceList;
        private readonly IEnumerable<IIndexItem> _targetList;
        private readonly IMappingStrategy _defaultMapper;
        private readonly ISortingStrategy _sorter;
        private readonly IConversionPlugin _conversionPlugin;

        public GenericMapper(IMapperMetadata metadata, IEntityProvider sourceProvider, IEntityProvider targetProvider, IMappingStrategy defaultMapper, ISortingStrategy sorter, bool swapListsInGrid, bool includeInReports, bool includeCreateNewItem = false, IConversionPlugin conversionPlugin = null)
        {
            _defaultMapper = defaultMapper;
            _swapListsInGrid = swapListsInGrid;
            // The source keys are copied into a list so that RemoveSourceItemsWithTag can filter a
            // stable collection. The target keys are kept as returned.
            _sourceList = sourceProvider.ListOfKeys().ToList();
            _targetList = targetProvider.ListOfKeys();
            _sorter = sorter;
            _includeCreateNewItem = includeCreateNewItem;
            _conversionPlugin = conversionPlugin;
            IncludeInReports = includeInReports;
            // SetProperties runs last because it reads the swap flag, both lists and the
            // create-new flag set above.
            SetProperties(metadata, sourceProvider, targetProvider);
        }

        private void SetProperties(IMapperMetadata metadata, IEntityProvider sourceProvider, IEntityProvider targetProvider)
        {
            Type = metadata.Type;
            Name = metadata.Name;
            NoItemText = metadata.NoItemText;
            MappingUnique = metadata.MappingUnique;
            AnswersUnique = metadata.AnswersUnique;
            OptimizeGridOptions = metadata.OptimizeGridOptions;
            switch (metadata.HeaderFormat)
            {
                case MapperHeadingOptions.UseSourceAndTargetPrefixes:
                    {
                        // With swapping on, the fixed column shows the target entity with the
                        // target prefix token, and the options column shows the source entity with
                        // the source prefix token.
                        FixedHeading = _swapListsInGrid ? "#MappingGrid_Target# " + targetProvider.EntityName : "#MappingGrid_Source# " + sourceProvider.EntityName;
                        OptionHeading = _swapListsInGrid ? "#MappingGrid_Source# " + sourceProvider.EntityName : "#MappingGrid_Target# " + targetProvider.EntityName;
                    }
                    break;
                case MapperHeadingOptions.WithoutSourceAndTargetPrefixes:
                default:
                    {
                        FixedHeading = _swapListsInGrid ? targetProvider.EntityName : sourceProvider.EntityName;
                        OptionHeading = _swapListsInGrid ? sourceProvider.EntityName : targetProvider.EntityName;
                    }
                    break;
            }
            FixedList = _swapListsInGrid ? _targetList : _sourceList;

            // The order is the unmapped entry, then the create-new entry when enabled, then the
            // real keys. The fixed column is always the opposite side.
            var optionList = new List<IIndexItem> { new UnmappedIndexItem() };
            if (_includeCreateNewItem)
            {
                optionList.Add(new CreateNewTargetEntityIndexItem());
            }
            optionList.AddRange(_swapListsInGrid ? _sourceList : _targetList);
            OptionList = optionList;
            // Replacement runs after the headings are built, so the #...# tokens added above are
            // passed through ResourceUtil.ReplaceString.
            NoItemText = ResourceUtil.ReplaceString(NoItemText);
            FixedHeading = ResourceUtil.ReplaceString(FixedHeading);
            OptionHeading = ResourceUtil.ReplaceString(OptionHeading);
        }

        public string Name
        {
            get;
            private set;
        }

        public MapperType Type
        {
            get;
            private set;
        }

        public string NoItemText
        {
            get;
            private set;
        }

        public bool MappingUnique
        {
            get;
            private set;
        }

        public bool AnswersUnique
        {
            get;
            private set;
        }

        public bool IncludeInReports
        {
            get;
            private set;
        }

        public bool OptimizeGridOptions
        {
            get;
            private set;
        }

        public string FixedHeading
        {
            get;
            private set;
        }

        public string OptionHeading
        {
            get;
            private set;
        }

        public IEnumerable<IIndexItem> FixedList
        {
            get;
            private set;
        }

        public IEnumerable<IIndexItem> OptionList
        {
            get;
            private set;
        }

        public bool HasUnmappedItems
        {
            get { return UnmappedItemCount != 0; }
        }

        public bool HasAllItemsMapped
        {
            get { return !HasUnmappedItems; }
        }

        public int UnmappedItemCount
        {
            get
            {
                // Counts both null values and items whose key is "UNMAPPED". For example, four
                // mappings with one null and one "UNMAPPED" give 2, so HasUnmappedItems is true.
                return _mappings.Values.Count(item => item == null || item.Key == "UNMAPPED");
            }
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            return _defaultMapper.IncludeItem(fixedItem, optionItem);
        }

        public ReadOnlyDictionary<IIndexItem, IIndexItem> ApplyDefaultMapping()
        {
            // When swapped, the target list is the fixed side, so it goes first and its items
            // become the dictionary keys. This replaces any manual choices made earlier.
            _mappings = _swapListsInGrid
                ? _defaultMapper.DefaultMapping(_targetList, _sourceList, _conversionPlugin)
                : _defaultMapper.DefaultMapping(_sourceList, _targetList, _conversionPlugin);
            return Mappings;
        }

        public IEnumerable<IIndexItem> OptionListForItem(IIndexItem fixedItem)
        {
            // Filters with the strategy, then lets the sorter order the filtered list for that
            // row.
            return _sorter.Sort(fixedItem, OptionList.Where(optionItem => IncludeItem(fixedItem, optionItem)).ToList());
        }

        public void RemoveSourceItemsWithTag(string tagName, string tagValue)
        {
            if (tagName.IsBlank()) { return; }
            // Drops source items whose tag equals tagValue. On IndexItem a missing tag reads as
            // empty, so an empty tagValue would drop every untagged item. Existing _mappings are
            // not rebuilt here; only the two lists are.
            _sourceList = _sourceList.Where(item => item.TagValue(tagName) != tagValue).ToList();
            FixedList = _swapListsInGrid ? _targetList : _sourceList;

            var optionList = new List<IIndexItem> { new UnmappedIndexItem() };
            if (_includeCreateNewItem)
            {
                optionList.Add(new CreateNewTargetEntityIndexItem());
            }
            optionList.AddRange(_swapListsInGrid ? _sourceList : _targetList);
            OptionList = optionList;
        }

        public string OptionSelectionMessage(string optionKey)
        {
            var message = string.Empty;
            // Takes the WarningMessage tag of the first option with this key. With no match, or no
            // tag, the result is an empty string.
            foreach (var item in OptionList.Where(item => item.Key == optionKey))
            {
                message = item.TagValue("WarningMessage");
                break;
            }

            return message;
        }


        public void Clear()
        {
        }

        public ReadOnlyDictionary<IIndexItem, IIndexItem> Mappings
        {
            get
            {
                // The first read builds the mappings through the strategy.
                if (_mappings == null)
                {
                    // Returns mappings generated using Default _defaultMapper.
                    ApplyDefaultMapping();
                }
                // Each read wraps the live dictionary, so later UpdateMapping calls are visible
                // through a wrapper obtained earlier.
                return new ReadOnlyDictionary<IIndexItem, IIndexItem>(_mappings);
            }
        }

        public void UpdateMapping(IIndexItem fixedKey, IIndexItem selectedKey)
        {
            // Matches by Key text rather than by reference and updates only the first match. A key
            // not already in the dictionary is not added.
            foreach (IIndexItem fixedItem in _mappings.Keys.Where(fixedItem => fixedItem.Key == fixedKey.Key))
            {
                _mappings[fixedItem] = selectedKey;
                return;
            }
        }

        public IIndexItem SelectedItem(string fixedKey)
        {
            // Finds the row by key text. When no row matches, the result is a fresh unmapped item
            // rather than null.
            foreach (IIndexItem fixedItem in _mappings.Keys.Where(fixedItem => fixedItem.Key == fixedKey))
            {
                return _mappings[fixedItem];
            }
            return new UnmappedIndexItem();
        }

        public bool UpdateMapping()
        {

            // Dependencies are refreshed first so the IncludeItem checks below see the current
            // state of other mappers.
            _defaultMapper.RefreshDependOnMappings();

            // Items to reset are gathered first so the dictionary is not modified while its Keys
            // are being enumerated.
            var toChange = new List<IIndexItem>();
            foreach (var mappedItem in _mappings.Keys)
            {
                if (!IncludeItem(mappedItem, _mappings[mappedItem]))
                {
                    toChange.Add(mappedItem);
                }
            }

            foreach (var mappedItem in toChange)
            {
                UpdateMapping(mappedItem, new UnmappedIndexItem());
            }

            // Returns true when at least one mapping was reset to unmapped.
            return toChange.Count > 0;
        }

    }
}
