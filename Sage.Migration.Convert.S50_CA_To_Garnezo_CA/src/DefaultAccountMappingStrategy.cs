/*
 * Picks a default target account for each fixed default-account item from the option accounts,
 * using the nominal-code and control-account mappings held by the conversion plugin.
 * DefaultMapping captures those mappings into fields and then resolves each fixed item through
 * GetMapping, which filters candidates with IncludeItem and tries, in order, the linked default
 * account, the hidden-account rule, and name keyword matches. IncludeItem reads the fields set by
 * DefaultMapping, so DefaultMapping must run first, and RefreshDependOnMappings must be called to
 * pick up a changed nominal-code mapping.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders;
using static Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders.Sage1ControlAcctProvider;
using static Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders.Sage1DefaultAcctProvider;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class DefaultAccountMappingStrategy : IMappingStrategy
    {
        /// <summary>
        /// Target items of the control-account mapping, minus the bank charges and interest entry;
        /// option accounts whose Key is among them are never offered as candidates.
        /// </summary>
        private List<IIndexItem> _excludeControlAccounts;

        private IDictionary<IIndexItem, IIndexItem> _accountTypeMappings;
        /// <summary>
        /// Nominal-code mapping entries grouped by the source item's Key, so IncludeItem can find
        /// the account type mapped to an option's Id.
        /// </summary>
        private ILookup<string, KeyValuePair<IIndexItem, IIndexItem>> _lookup;
        /// <summary>
        /// Kept so RefreshDependOnMappings can re-read the plugin's mappers later.
        /// </summary>
        private IConversionPlugin _conversionPlugin;

        /// <summary>
        /// for each item in fixedList, find the first matching item in optionList
        /// by the following rules:
        /// if StringTag "AccountTypeIds" exist in the fixed list item, 
        /// and the first matching word of which exist in option list item's "Id" tag
        /// return the first matching item
        /// </summary>
        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
         IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin = null)
        {
            _conversionPlugin = conversionPlugin;
            // conversionPlugin must be supplied despite its null default, since its Mappers are
            // read here.
            _accountTypeMappings = conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.NominalCodes)?.Mappings;
            _lookup = _accountTypeMappings.ToLookup(m => m.Key.Key);
            _excludeControlAccounts = conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.ControlAccounts)?.Mappings
                .Where(x => System.Convert.ToInt32(x.Key.Key) != Sage1ControlAccountName.BankChargesAndInterest.ToShort())
                .Select(x => x.Value)
                .ToList();
                

            var retValue = new Dictionary<IIndexItem, IIndexItem>();
            // convert this re-used parameter to list in case compiler generate this variable more than twice, that will be performence issue
            var optionItems = optionList.ToList();

            foreach (var fixedItem in fixedList)
            {
                var mapping = GetMapping(fixedItem, optionItems);
                // Assigned through the indexer, so a fixed item repeated in fixedList keeps the
                // mapping from its last occurrence.
                retValue[fixedItem] = mapping;
            }

            return retValue;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            // The sentinel choices are always offered, whatever the fixed item.
            if ("UNMAPPED".Equals(optionItem.Key) || "CREATENEW".Equals(optionItem.Key))
            {
                return true;
            }

            // Option accounts linked to receivable, payable, receivable deposits or payable
            // prepayments are never candidates for any fixed item.
            if (GetLinkedAccountID(Sage1DefaultAccountName.account_receivable_account_id.ToShort()) == optionItem.Key
                || GetLinkedAccountID(Sage1DefaultAccountName.account_payable_account_id.ToShort()) == optionItem.Key
                || GetLinkedAccountID(Sage1DefaultAccountName.receivable_deposits_and_prepaid_id.ToShort()) == optionItem.Key
                || GetLinkedAccountID(Sage1DefaultAccountName.payable_prepayment_and_prepaid_id.ToShort()) == optionItem.Key)
            {
                return false;
            }

            if (_excludeControlAccounts.Where(item => item.Key == optionItem.Key).Count() > 0)
            {
                return false; // exclude control accounts from match list
            }

            var matchLists = GetMatchList(fixedItem, "AccountTypeIds");

            // A fixed item with no AccountTypeIds tag accepts any account that passed the
            // exclusions above.
            if (matchLists.Count() == 0)
            {
                return true;
            }

            var accountId = optionItem.TagValue("Id");

            // An option whose Id has no nominal-code mapping is rejected once the fixed item
            // restricts account types.
            if (_lookup.Contains(accountId))
            {
                var splitLookup = _lookup[accountId];

                // Only the first mapping for this Id counts: its target Key must equal one of the
                // AccountTypeIds, ignoring case; e.g. a target Key of "12" with AccountTypeIds
                // "10,12" is accepted.
                return UseMatchingWords(splitLookup.ToList().FirstOrDefault().Value.Key, matchLists);
            }

            return false;
        }

        /// <summary>
        /// when AccountTypeMapping update, default account mapping need be aleter accodingly
        /// </summary>
        public void RefreshDependOnMappings()
        {
            // Repeats the field setup done in DefaultMapping so later IncludeItem calls filter
            // against the updated mappings.
            _accountTypeMappings = _conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.NominalCodes).Mappings;
            _lookup = _accountTypeMappings.ToLookup(m => m.Key.Key);
            _excludeControlAccounts = _conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.ControlAccounts)?.Mappings
                .Where(x => System.Convert.ToInt32(x.Key.Key) != Sage1ControlAccountName.BankChargesAndInterest.ToShort())
                .Select(x => x.Value)
                .ToList();
        }

        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            // The first comma-separated part of the Id tag is the default-account number, used
            // both for the linked-account lookup and the hidden check.
            var accountId = GetMatchList(fixedItem, "Id").ToList()[0];
            var words = GetMatchList(fixedItem, "KeyWords");
            var linkedAccountID = GetLinkedAccountID(accountId); // this is from a fix list

            // The candidate list is computed once, before any rule is tried, and every rule below
            // draws only from it.
            var matchFindInSource = optionList.Where(optionItem => IncludeItem(fixedItem, optionItem)).ToList();

            // match default account based on account Id list
            if (linkedAccountID != null)
            {
                foreach (var item in matchFindInSource)
                {
                    // Exact Id match, ignoring case; this runs before the hidden-account check, so
                    // exchange gains or losses still take an existing CURRENCY_EXCHANGE account if
                    // one passed the filter.
                    if (linkedAccountID != null && MatchWord(item.TagValue("Id"), linkedAccountID))
                    {
                        return item;
                    }
                }
            }

            if (IsHiddenAccount(accountId))
            {
                // With no linked match, exchange gains and losses always get a new target account
                // instead of a keyword match.
                return new CreateNewTargetEntityIndexItem();
            }

            // If any of matchWord in words
            foreach (var item in matchFindInSource)
            {
                // Both tests run per item in list order, so an earlier item whose Name merely
                // contains a keyword wins over a later item whose Name equals one.
                if (UseMatchingWords(item.TagValue("Name"), words))
                {
                    return item;
                }

                // If any of matchWord in words or Name contains any of matchWord in words
                if (ContainsMatchingWords(item.TagValue("Name"), words))
                {
                    return item;
                }
            }

            // An empty candidate list leads to creating a new account; candidates that matched
            // nothing leave the item unmapped.
            if (matchFindInSource.Count() == 0)
            {
                return new CreateNewTargetEntityIndexItem();
            }

            return new UnmappedIndexItem(); // return unmapped
        }

        private string GetLinkedAccountID(string S1defaultAccountName)
        {
            // Expects a numeric string, as produced by ToShort or by the Id tag.
            return GetLinkedAccountID(System.Convert.ToInt32(S1defaultAccountName));
        }

        private string GetLinkedAccountID(int S1defaultAccountName)
        {
            // Several default accounts share one target: both discount kinds map to SALES_DISCOUNT
            // or PURCHASE_DISCOUNT, both exchange accounts to CURRENCY_EXCHANGE, and the three
            // sales kinds to SALES.
            switch (S1defaultAccountName)
            {
                case (int)Sage1DefaultAccountName.bank_interest_charges_paid_ledger_account_id: // BANK_CHARGES
                    return Utility.GetDefaultAccount("BANK_CHARGES");
                case (int)Sage1DefaultAccountName.bank_interest_received_ledger_account_id: //INTEREST_ON_BANK_ACCOUNT
                    return Utility.GetDefaultAccount("BANK_INTEREST_REV");
                case (int)Sage1DefaultAccountName.sales_discount_ledger_account_id:
                case (int)Sage1DefaultAccountName.customer_receipt_discount_ledger_account_id:
                    return Utility.GetDefaultAccount("SALES_DISCOUNT");
                case (int)Sage1DefaultAccountName.vendor_payment_discount_ledger_account_id:
                case (int)Sage1DefaultAccountName.purchase_discount_ledger_account_id: 
                    return Utility.GetDefaultAccount("PURCHASE_DISCOUNT");
                case (int)Sage1DefaultAccountName.exchange_rate_gains_ledger_account_id:
                case (int)Sage1DefaultAccountName.exchange_rate_losses_ledger_account_id:
                    return Utility.GetDefaultAccount("CURRENCY_EXCHANGE");
                case (int)Sage1DefaultAccountName.sales_ledger_account_id:
                case (int)Sage1DefaultAccountName.product_sales_ledger_account_id:
                case (int)Sage1DefaultAccountName.service_sales_ledger_account_id:
                    return Utility.GetDefaultAccount("SALES");
                case (int)Sage1DefaultAccountName.carriage_ledger_account_id:
                    return Utility.GetDefaultAccount("FREIGHT_REVENUE");
                case (int)Sage1DefaultAccountName.account_receivable_account_id:
                    return Utility.GetDefaultAccount("ACCOUNT_RECEIVABLE");
                case (int)Sage1DefaultAccountName.account_payable_account_id:
                    return Utility.GetDefaultAccount("ACCOUNT_PAYABLE");
                case (int)Sage1DefaultAccountName.receivable_deposits_and_prepaid_id:
                    return Utility.GetDefaultAccount("RECEIVABLE_DEPOSITS_AND_PREPAID");
                case (int)Sage1DefaultAccountName.payable_prepayment_and_prepaid_id:
                    return Utility.GetDefaultAccount("PAYABLE_PREPAYMENT_AND_PREPAID");
            }

            // Null tells GetMapping to skip the linked-account rule.
            return null;
        }

        /// <summary>
        /// hidden accounts are 'CURRENCY_GAINS' and 'CURRENCY_LOSSES'
        /// </summary>
        private bool IsHiddenAccount(string S1defaultAccountName)
        {
            if (string.IsNullOrEmpty(S1defaultAccountName))
            {
                return false;
            }
            int id = System.Convert.ToInt32(S1defaultAccountName);

            return (id == (int)Sage1DefaultAccountName.exchange_rate_gains_ledger_account_id || id == (int)Sage1DefaultAccountName.exchange_rate_losses_ledger_account_id);
        }

        private IEnumerable<string> GetMatchList(IIndexItem item, string tagname)
        {
            if (!item.HasTag(tagname) || string.IsNullOrEmpty(item.TagValue(tagname)))
            {
                return new string[0];
            }

            // Only the whole value is trimmed, not each piece, so "a, b" yields "a" and " b".
            return item.TagValue(tagname).Trim().Split(',');
        }

        private bool UseMatchingWords(string tagValueToMatch, IEnumerable<string> words)
        {
            return words.Any(word => string.Equals(word, tagValueToMatch,
                StringComparison.CurrentCultureIgnoreCase));
        }

        private bool ContainsMatchingWords(string tagValueToMatch, IEnumerable<string> words)
        {
            // Substring test ignoring case: a Name "Product Sales" matches the word "sales".
            return words.Any(word => tagValueToMatch.IndexOf(word, StringComparison.CurrentCultureIgnoreCase) >= 0);
        }

        private bool MatchWord(string tagValueToMatch, string word)
        {
            return string.Equals(word, tagValueToMatch, StringComparison.CurrentCultureIgnoreCase);
        }
    }
}
