// The source side that the wizard hands to the completion actions, for an import from a
// middle-ground file: 002's SourceXmlFileExportPlugin (the source plug-in for an XML file), here
// also giving the source trial balance (the balances of the file's nominal accounts), and the
// wizard's "Mappings" page holding the "Nominal Account" mapper, one-to-one from the file's
// accounts to the imported company's.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.EntityProviders;
using Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList;

namespace Sage50UkImport
{
    /// <summary>
    /// The object serves as its own Properties and export plug-in, and it reads the nominal
    /// accounts when it is constructed.
    /// </summary>
    public class XmlFileSource : SourceXmlFileExportPlugin, IExportPlugin, ISourcePlugin
    {
        /// <summary>
        /// Filled only in the constructor; every provider this class creates shares this one list.
        /// </summary>
        private readonly TrialBalanceValueList _trialBalance = new TrialBalanceValueList();

        public XmlFileSource(string middleGroundFile)
        {
            XmlExportFilename = middleGroundFile;
            // Finds NominalAccount elements at any depth. A missing AccountRef or Name is passed
            // as null, and a missing Balance counts as 0.
            foreach (var account in XDocument.Load(middleGroundFile).Descendants("NominalAccount"))
            {
                _trialBalance.Add((string)account.Attribute("AccountRef"), (string)account.Attribute("Name"), (decimal?)account.Element("Balance") ?? 0);
            }
        }

        IEntityProvider IExportPlugin.GetDataProvider(MapperType type)
        {
            // Reachable only through IExportPlugin. Trial balance values are the only type served;
            // every other type gives null.
            return type == MapperType.TrialBalanceValues ? new TrialBalanceProvider(_trialBalance) : null;
        }

        public IPluginProperties Properties => this;
        public IExportPlugin AsExportPlugin() => this;
        public ICompanySummaryInfo CompanySummary => null;
        /// <summary>
        /// Both return true without doing anything, because the data was already read from the
        /// file.
        /// </summary>
        public bool LoadCompany(IOpenSourceCompany sourceCompany) => true;
        public bool Export(IPageContentHandler pageContent, IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource) => true;
        public List<string> PluginSelectionScan => new List<string>();
        public void OnFormClosing() { }

        public IPageContentHandler MappingsPage(IEntityProvider targetTrialBalance)
        {
            var contents = new PageContentHandler();
            // The page holds one mapper. Its source is a new provider over this class's list, and
            // its targets come from the caller's provider.
            contents.AddContent(new MappingModel { PageName = "Mappings", Mappers = new List<IGenericMapper> { new NominalAccountMapper(new TrialBalanceProvider(_trialBalance), targetTrialBalance) } });
            return contents;
        }
    }

    /// <summary>
    /// Maps each source nominal account to the target account of the same reference.
    /// </summary>
    public class NominalAccountMapper : IGenericMapper
    {
        /// <summary>
        /// Keyed by the item objects in FixedList, so a lookup has to use those instances, or
        /// SelectedItem's key string.
        /// </summary>
        private readonly Dictionary<IIndexItem, IIndexItem> _mappings;

        public NominalAccountMapper(IEntityProvider source, IEntityProvider target)
        {
            FixedList = source.ListOfKeys().Select(k => Item(source, k.Key)).ToList();
            OptionList = target.ListOfKeys().Select(k => Item(target, k.Key)).ToList();
            // Pairs each source item with the first target item of the same key. For example,
            // source keys 1200 and 4000 with target keys 1200 and 2100 give one mapping, so
            // UnmappedItemCount is 1.
            _mappings = FixedList.Where(f => OptionList.Any(o => o.Key == f.Key)).ToDictionary(f => f, f => OptionList.First(o => o.Key == f.Key));
        }

        private static IIndexItem Item(IEntityProvider provider, string key)
        {
            var value = (ITrialBalanceValue)provider.GetEntity(key).Record;
            // The key and name come from the record. A null grouping tag is stored as an empty
            // string.
            var item = new IndexItem(key, value.Name);
            item.AddTag("AccountNumber", value.Reference);
            item.AddTag("GroupingTag", value.GroupingTag ?? string.Empty);
            return item;
        }

        public MapperType Type => MapperType.NominalCodes;
        public string Name => "Nominal Account";
        public string NoItemText => string.Empty;
        public bool OptimizeGridOptions => false;
        public bool MappingUnique => true;
        public bool AnswersUnique => false;
        public bool IncludeInReports => false;
        public string FixedHeading => "Source";
        public string OptionHeading => "Target";
        public IEnumerable<IIndexItem> FixedList { get; }
        public IEnumerable<IIndexItem> OptionList { get; }
        /// <summary>
        /// Every target item is offered for every source item, and AnswersUnique is false, so one
        /// target may be chosen for several sources.
        /// </summary>
        public IEnumerable<IIndexItem> OptionListForItem(IIndexItem fixedItem) => OptionList;
        public void RemoveSourceItemsWithTag(string tagName, string tagValue) { }
        public string OptionSelectionMessage(string optionKey) => string.Empty;
        public bool HasUnmappedItems => UnmappedItemCount > 0;
        public bool HasAllItemsMapped => !HasUnmappedItems;
        /// <summary>
        /// The count of source items minus the count of mapped entries.
        /// </summary>
        public int UnmappedItemCount => FixedList.Count() - _mappings.Count;
        /// <summary>
        /// Adds a pairing or replaces the existing one for that source item.
        /// </summary>
        public void UpdateMapping(IIndexItem fixedKey, IIndexItem optionKey) => _mappings[fixedKey] = optionKey;
        /// <summary>
        /// Matches on the key string. An unmapped key gives an UnmappedIndexItem, never null.
        /// </summary>
        public IIndexItem SelectedItem(string fixedKey) => _mappings.Where(m => m.Key.Key == fixedKey).Select(m => m.Value).FirstOrDefault() ?? new UnmappedIndexItem();
        /// <summary>
        /// The defaults were already applied in the constructor, so this returns the current
        /// pairings unchanged.
        /// </summary>
        public ReadOnlyDictionary<IIndexItem, IIndexItem> ApplyDefaultMapping() => Mappings;
        public void Clear() { }
        public bool UpdateMapping() => false;
        /// <summary>
        /// Each read wraps the live dictionary, so later UpdateMapping calls show through a wrapper
        /// that was taken earlier.
        /// </summary>
        public ReadOnlyDictionary<IIndexItem, IIndexItem> Mappings => new ReadOnlyDictionary<IIndexItem, IIndexItem>(_mappings);
    }
}
