/*
 * Maps each source nominal account to a target account category by its group and class. GetMapping
 * picks a group-specific mapper from the AccountGroup tag, asks it to turn AccountClass into a
 * category code, and returns the first option whose Code tag equals that code ignoring case. Every
 * option is a candidate and no state is kept between calls.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    class NominalAccountMappingStrategy : IMappingStrategy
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
                // A fixed item that appears twice keeps its last mapping.
                retValue[fixedItem] = mapping;
            }

            return retValue;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            return true;
        }

        public void RefreshDependOnMappings()
        {
        }

        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            var accountGroup = fixedItem.TagValue("AccountGroup");
            var accountClass = fixedItem.TagValue("AccountClass");

            INominalAccountMapper nominalAccountMapper;

            // Group names must match exactly in upper case; any other value, including a missing
            // tag, gives an unmapped item without consulting a mapper.
            switch (accountGroup)
            {
                case ("ASSET"):
                    // A fresh mapper is built for each fixed item.
                    nominalAccountMapper = new AssetAccountMapper();
                    break;

                case ("LIABILITY"):
                    nominalAccountMapper = new LiabilityAccountMapper();
                    break;

                case ("EQUITY"):
                    nominalAccountMapper = new EquityAccountMapper();
                    break;

                case ("REVENUE"):
                    nominalAccountMapper = new RevenueAccountMapper();
                    break;

                case ("EXPENSE"):
                    nominalAccountMapper = new ExpenseAccountMapper();
                    break;

                default:
                    return new UnmappedIndexItem();
            }


            // The first option in list order with a matching Code wins.
            return GetMatchingOption(nominalAccountMapper.GetS1AccountCategoryCode(accountClass), optionList);
        }


        private IIndexItem GetMatchingOption(string code, IEnumerable<IIndexItem> optionList)
        {
            // Returns an unmapped item when no code matches, as for an unknown group.
            return optionList.FirstOrDefault(option => string.Equals(code, option.TagValue("Code"), StringComparison.CurrentCultureIgnoreCase))
                ?? new UnmappedIndexItem();
        }
    }
}
