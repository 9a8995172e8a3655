using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    /// <summary>
    /// Contains methods and properties required to map 1-n items to 1 available
    /// </summary>
    public interface IGenericMapper
        {
        /// <summary>
        /// Describes the data being mapped (e.g. Customer Codes)
        /// </summary>
        MapperType Type { get; }

        /// <summary>
        /// Describes the data being mapped (e.g. Customer Codes)
        /// </summary>
        string Name { get; }
        /// <summary>
        /// Text to display when source doesn't exist in target
        /// </summary>
        string NoItemText { get; }
        /// <summary>
        /// If true, the mapping has properties that justify it being optimized per item which can improve the UI when there are many mappings
        /// </summary>
        bool OptimizeGridOptions { get; }
        /// <summary>
        /// True if each fixed item can only have exactly one mapped option item - e.g. each source item can only map to one destination
        /// </summary>
        bool MappingUnique { get; }
        /// <summary>
        /// True if each option item can only be used in exactly one mapping
        /// </summary>
        bool AnswersUnique { get; }
        /// <summary>
        /// Should the report pages include this mapper?
        /// </summary>
        bool IncludeInReports { get; }
        /// <summary>
        /// Text to display when a fixed item is present - e.g. in the case of departments
        /// </summary>
        string FixedHeading { get; }
        /// <summary>
        /// Text to display when an option item is present - e.g. If this is a source to target destination mapping, this could be “Sage 50 UK Customer Codes”
        /// </summary>
        string OptionHeading { get; }

        /// <summary>
        /// Fixed Items - This is how this class is initialised, e.g. Source item(s) that require mapping to Destination item(s)
        /// </summary>
        IEnumerable<IIndexItem> FixedList { get; }
        /// <summary>
        /// Option Items - This is how this class is initialised, e.g. Destination item(s) that can be mapped to from Source item(s)
        /// </summary>
        IEnumerable<IIndexItem> OptionList { get; }
        /// <summary>
        /// Gets options for optionItem in the event that MappingUnique is true, in which case a dropdown for each FixedSourceItem needs to be generated based on corresponding options
        /// </summary>
        /// <param name="fixedItem">FixedSourceList item (e.g. TAX1, GST, etc)</param>
        /// <returns></returns>
        IEnumerable<IIndexItem> OptionListForItem(IIndexItem fixedItem);
        /// <summary>
        /// Remove items in FixedList based on a tag value, e.g. used for Canada Provincial Tax mappings
        /// </summary>
        /// <param name="tagName"></param>
        /// <param name="tagValue"></param>
        void RemoveSourceItemsWithTag(string tagName, string tagValue);
        /// <summary>
        /// String used to select from SourceList in the drop down box for a specific source item
        /// </summary>
        /// <param name="optionKey"></param>
        /// <returns></returns>
        string OptionSelectionMessage(string optionKey);
        /// <summary>
        /// True if some destination accounts have not been mapped to.
        /// If e.g. true and a user wants to migrate these (usually by providing a new code/description;
        /// the destination value becomes list of Destination accounts; plus the (custom) code/description (various renderings; incl. “Use Source Value”))
        /// </summary>
        bool HasUnmappedItems { get; }
        /// <summary>
        /// True if every source item has an associated destination item mapped to it
        /// </summary>
        bool HasAllItemsMapped { get; }
        /// <summary>
        /// Count of unmapped source items
        /// </summary>
        int UnmappedItemCount { get; }
        /// <summary>
        /// Sets or overrides the destination key value for a specified source key item (only valid if this instance has been constructed with the source and destination mappingList)
        /// </summary>
        /// <param name="fixedKey">Source mapping key</param>
        /// <param name="optionKey">Destination mapping key to override</param>
        void UpdateMapping(IIndexItem fixedKey, IIndexItem optionKey);
        /// <summary>
        /// Gets the current destination item for a specified source item
        /// </summary>
        /// <param name="fixedKey"></param>
        /// <returns></returns>
        IIndexItem SelectedItem(string fixedKey);
        /// <summary>
        /// Automatically maps by selecting the first destination item available for each Source item
        /// </summary>
        /// <returns>The mapping results</returns>
        ReadOnlyDictionary<IIndexItem, IIndexItem> ApplyDefaultMapping();
        /// <summary>
        /// Erase all existing mappings
        /// </summary>
        void Clear();
       
        /// <summary>
        /// Makes the current mapping persist in the instance at run-time. This should be native (in the mapper control)
        /// </summary>
        /// <returns></returns>
        bool UpdateMapping();

        /// <summary>
        /// This should connect with a public LINQ 'Source-Target' dictionary
        /// </summary>
        /// <returns></returns>
        ReadOnlyDictionary<IIndexItem, IIndexItem> Mappings { get; } 
        }
    }
