/*
 * Maps each fixed data category to the option item that migrates all records of that category.
 * DefaultMapping resolves each fixed item by its Key through GetMapping, which picks the option
 * whose Key equals the matching MigrationOptions value's integer text. Candidate filtering pairs
 * fixed and option items only by equal QuestionType tags, and no shared state exists to refresh.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    class MigrationOptionsMappingStrategy : IMappingStrategy
    {
        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
           IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin = null)
        {
            var retValue = new Dictionary<IIndexItem, IIndexItem>();
            // convert this re-used parameter to list in case compiler generate this variable more than twice, that will be performence issue
            var optionItems = optionList.ToList();

            foreach (var fixedItem in fixedList)
            {
                var mapping = GetMapping(fixedItem, optionItems);
                // The indexer means a repeated fixed item keeps its last mapping.
                retValue[fixedItem] = mapping;
            }

            return retValue;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            // Items without a QuestionType on either side still match each other when both tags
            // are equal.
            return fixedItem.TagValue("QuestionType") == optionItem.TagValue("QuestionType");
        }

        public void RefreshDependOnMappings()
        {
        }

        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            switch (fixedItem.Key)
            {
                case ("Accounts"):
                    return GetOptionItem(MigrationOptions.AllAccounts_Migrate, optionList);


                case ("Customer"):
                    return GetOptionItem(MigrationOptions.AllCustomers_Migrate, optionList);


                case "Supplier":
                    return GetOptionItem(MigrationOptions.AllSuppliers_Migrate, optionList);


                case "Inventory":
                    return GetOptionItem(MigrationOptions.AllInventoryItems_Migrate, optionList);


                case "Employee":
                    return GetOptionItem(MigrationOptions.AllEmployees_Migrate, optionList);
            }

            // Any fixed Key other than the five categories is rejected.
            throw new ArgumentException();
        }

        private IIndexItem GetOptionItem(MigrationOptions option, IEnumerable<IIndexItem> optionList)
        {
            // Options are keyed by the enum's integer value as text; null is returned when no
            // option has that key.
            return optionList.FirstOrDefault(item => item.Key == ((int)option).ToString());
        }
    }
}
