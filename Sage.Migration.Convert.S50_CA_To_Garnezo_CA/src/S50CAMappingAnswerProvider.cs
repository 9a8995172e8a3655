/*
 * Supplies the two lists behind the migration options page: the record types the user is asked
 * about, and the possible answers for each. Questions are keyed by the EQuestionIds name. Answers
 * are keyed by the integer value of their MigrationOptions member and carry a QuestionType tag
 * holding the same EQuestionIds name, which ties each answer to its question. Both providers
 * return the stored list itself from ListOfKeys and look up single entries by key.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Holds a description and a selection warning, both assigned only in the constructor.
    /// </summary>
    public class MigrationOptionAnswer
    {
        public MigrationOptionAnswer(string description, string itemSelectionWarning)
        {
            Description = description;
            ItemSelectionWarning = itemSelectionWarning;
        }

        public string Description { get; private set; }

        public string ItemSelectionWarning { get; private set; }
    }

    public class MigrationOptionAnswerProvider : IEntityProvider
    {
        /// <summary>
        /// Maps each option to the placeholder text used as its description; AddOption reads it by
        /// indexer, so every option added needs an entry here or the lookup throws.
        /// </summary>
        private Dictionary<MigrationOptions, string> ResourceText { get; set; }
        private readonly List<IIndexItem> _answers;
        private readonly string _product;

        public MigrationOptionAnswerProvider(bool includeDepartments, string productName)
        {
            // Must run before any AddOption call, which would otherwise index a null dictionary.
            BuildResourceLookup();

            _product = productName;
            _answers = new List<IIndexItem>();
            // Options are listed per question in display order, with the limiting option before
            // the migrate-everything option.
            this.AddOption(EQuestionIds.Accounts, MigrationOptions.AllAccounts_None);
            this.AddOption(EQuestionIds.Accounts, MigrationOptions.AllAccounts_Migrate);
            this.AddOption(EQuestionIds.Customer, MigrationOptions.AllCustomers_WithTransactionsOnly);
            this.AddOption(EQuestionIds.Customer, MigrationOptions.AllCustomers_Migrate);

            this.AddOption(EQuestionIds.Supplier, MigrationOptions.AllSuppliers_WithTransactionsOnly);
            this.AddOption(EQuestionIds.Supplier, MigrationOptions.AllSuppliers_Migrate);

            this.AddOption(EQuestionIds.Inventory, MigrationOptions.AllInventoryItems_WithinEndDate);
            this.AddOption(EQuestionIds.Inventory, MigrationOptions.AllInventoryItems_Migrate);

            // Employees get a single option, whose text marks the item as not supported.
            this.AddOption(EQuestionIds.Employee, MigrationOptions.AllEmployees_Migrate);

        }

        public string EntityName
        {
            get
            {
                return "#Mapping_Include#";
            }
        }

        public IDataEntity GetEntity(string id)
        {
            // Wraps the answer whose key equals id; when none matches, FirstOrDefault yields null
            // and that null is passed on.
            return new DataRecord(id, _answers.FirstOrDefault(e => e.Key == id));
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _answers;
        }

        private void AddOption(EQuestionIds type, MigrationOptions option, string itemSelectionWarning = "")
        {
            // Example: AllAccounts_Migrate becomes an item keyed by its integer value as text,
            // described by #Mapping_IncludeAll#, with QuestionType Accounts and an empty
            // WarningMessage, because no call here passes a warning.
            var indexItem = new IndexItem(((int)option).ToString(), ResourceText[option]);
            indexItem.AddTag("QuestionType", type.ToString());
            indexItem.AddTag("WarningMessage", itemSelectionWarning);
            _answers.Add(indexItem);
        }

        public int Count
        {
            get { return _answers.Count; }
        }

        private void BuildResourceLookup()
        {
            // Several options share one placeholder, so the text alone does not identify an
            // option; only the key does.
            ResourceText = new Dictionary<MigrationOptions, string>
                {
                    {MigrationOptions.AllAccounts_Migrate, "#Mapping_IncludeAll#"},
                    {MigrationOptions.AllAccounts_None, "#Mapping_ExcludeInactive#"},
                    {MigrationOptions.AllCustomers_Migrate, "#Mapping_IncludeAll#"},
                    {MigrationOptions.AllCustomers_WithTransactionsOnly, "#Mapping_ExcludeInactive#"},
                    {MigrationOptions.AllSuppliers_Migrate, "#Mapping_IncludeAll#"},
                    {MigrationOptions.AllSuppliers_WithTransactionsOnly, "#Mapping_ExcludeInactive#"},
                    {MigrationOptions.AllInventoryItems_Migrate, "#Mapping_IncludeAll#"},
                    {MigrationOptions.AllInventoryItems_WithinEndDate, "#Mapping_ExcludeInactive#"},
                    {MigrationOptions.AllEmployees_Migrate, "#Mapping_NotSupportedItem#"}
                };
        }
    }



    public class MigrationOptionQuestionProvider : IEntityProvider
    {
        private readonly List<IIndexItem> _questions;

        public MigrationOptionQuestionProvider(bool includeDepartments)
        {
            // Holds one question for each EQuestionIds value used by the answer provider, in the
            // same order.
            _questions = new List<IIndexItem>
                {
                    CreateIndexItem(EQuestionIds.Accounts, "#MappingRecordType_Account#"),
                    CreateIndexItem(EQuestionIds.Customer, "#MappingRecordType_Customer#"),
                    CreateIndexItem(EQuestionIds.Supplier, "#MappingRecordType_Supplier#"),
                    CreateIndexItem(EQuestionIds.Inventory, "#MappingRecordType_Inventory#"),
                    CreateIndexItem(EQuestionIds.Employee, "#MappingRecordType_Employees#"),
                };
        }

        public string EntityName
        {
            get
            {
                return "#Mapping_RecordType#";
            }
        }

        public IDataEntity GetEntity(string id)
        {
            return new DataRecord(id, _questions.FirstOrDefault(e => e.Key == id));
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _questions;
        }

        public int Count
        {
            get { return _questions.Count; }
        }

        private IIndexItem CreateIndexItem(EQuestionIds key, string description)
        {
            // Both the key and the QuestionType tag are the enum name, so an answer can be matched
            // to its question by comparing its QuestionType tag with either.
            var indexItem = new IndexItem(key.ToString(), description);
            indexItem.AddTag("QuestionType", key.ToString());
            return indexItem;
        }
    }
}
