/*
 * Builds the default pairing of fixed control accounts to offered target accounts. DefaultMapping
 * must run first: it caches the conversion plugin and the nominal-code mappings, then, for each
 * fixed item, filters the options with IncludeItem and picks one with GetMapping. GetMapping
 * resolves a linked default account for the control account, either from a default-account setting
 * or from the Canadian tax-rate mappings, and matches it by Id. Failing that, it tries a name
 * match, then returns a create-new marker or an unmapped marker. Picks accumulate in _selected, so
 * the Id match step skips options already taken.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ControlAccountMappingStrategy : IMappingStrategy
    {
        /// <summary>
        /// Numbers carried in a fixed item's Id tag, compared as ints by the helpers below; a
        /// number with no case here, such as 2, 4 or 6, gets no linked account and ends up
        /// unmapped.
        /// </summary>
        private enum ControlAccountName
        {
            BankCharges = 1,
            InventoryTransferClearing = 3,
            RetainedEarningsControl = 5,
            OtherAssetControl = 7,
            TaxLiability = 8,
            NetIncomeControl = 9,
            SalesTaxRoundOffControl = 10,
            GSTPurchase = 11,
            QSTPurchase = 12,
            PSTSalesBC = 13,
            GSTSales = 14,
            PSTSalesMB = 15,
            QSTSales = 16,
            PSTSalesSK = 17,
            AccountPayable = 18,
            AccountReceivable = 19,
            ARDepositsAndPrepaidClearing = 20,
            APPrepaymentsAndPrepaidClearing = 21
        }

        /// <summary>
        /// Nominal-code mappings from the plugin, source item to mapped item; loaded by
        /// DefaultMapping and reloaded by RefreshDependOnMappings.
        /// </summary>
        private IDictionary<IIndexItem, IIndexItem> _accountTypeMappings;

        /// <summary>
        /// Used as a set of options already assigned, with key and value the same item; nothing
        /// here clears it, so it carries over between DefaultMapping calls.
        /// </summary>
        private Dictionary<IIndexItem, IIndexItem> _selected = new Dictionary<IIndexItem, IIndexItem>();

        /// <summary>
        /// Nominal-code mappings grouped by the source item's Key, so IncludeItem can find the
        /// mapping for an option's Id.
        /// </summary>
        private ILookup<string, KeyValuePair<IIndexItem, IIndexItem>> _lookup;

        private IConversionPlugin _conversionPlugin;
        /// <summary>
        /// Sentinel from GetLinkedTaxAcctId when the tax profiles give no single account number;
        /// GetMapping checks for it before any numeric parse, since Convert.ToInt32 would throw on
        /// this text.
        /// </summary>
        private const string UNDETERMINED_TAX_ACCOUNT = "UNDETERMINED_TAX_ACCOUNT";

        #region IMappingStrategy Members

        public IDictionary<IIndexItem, IIndexItem> DefaultMapping(IEnumerable<IIndexItem> fixedList,
            IEnumerable<IIndexItem> optionList, IConversionPlugin conversionPlugin)
        {
            _conversionPlugin = conversionPlugin;

            // Uses the first mapper of type NominalCodes; IncludeItem and RefreshDependOnMappings
            // depend on this field and _lookup being set here.
            _accountTypeMappings = conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.NominalCodes).Mappings;
            
            _lookup = _accountTypeMappings.ToLookup(m => m.Key.Key);

            Dictionary<IIndexItem, IIndexItem> newList = new Dictionary<IIndexItem, IIndexItem>();
            foreach (IIndexItem fixedItem in fixedList)
            {
                // Each fixed item sees only its own filtered options; GetMapping applies the same
                // filter again.
                List<IIndexItem> newOptions = optionList.Where(optionItem => IncludeItem(fixedItem, optionItem)).ToList();

                IIndexItem optionItem = GetMapping(fixedItem, newOptions);
                // Recording the pick lets later fixed items in this loop skip it during the
                // linked-Id match.
                if (!_selected.ContainsKey(optionItem))
                {
                    _selected.Add(optionItem, optionItem);
                }
                // Indexer assignment means a repeated fixed item keeps the last pick instead of
                // throwing.
                newList[fixedItem] = optionItem;
            }
            return newList;
        }

        public bool IncludeItem(IIndexItem fixedItem, IIndexItem optionItem)
        {
            // Marker options are always offered, so any fixed item can be left unmapped or marked
            // for creation.
            if ("UNMAPPED".Equals(optionItem.Key) || "CREATENEW".Equals(optionItem.Key))
            {
                return true;
            }
            // Options whose Key equals one of the default payables, receivables, deposit or
            // prepayment accounts are withheld from every fixed item, including those four control
            // accounts themselves.
            if (GetLinkedAccountID(ControlAccountName.AccountPayable.ToShort()) == optionItem.Key
                  || GetLinkedAccountID(ControlAccountName.AccountReceivable.ToShort()) == optionItem.Key
                  || GetLinkedAccountID(ControlAccountName.ARDepositsAndPrepaidClearing.ToShort()) == optionItem.Key
                  || GetLinkedAccountID(ControlAccountName.APPrepaymentsAndPrepaidClearing.ToShort()) == optionItem.Key)
            {
                return false;
            }

            string optionId = optionItem.TagValue("Id");

            if (_lookup.Contains(optionId))
            {
                var mappings = _lookup[optionId];

                // Kept only when the mapped item of the option's first nominal mapping has a Key
                // equal to the fixed item's AccountTypeId; for example, an option with Id 1200
                // mapped to an item keyed 4 is offered to a fixed item whose AccountTypeId is 4.
                return (fixedItem.TagValue("AccountTypeId") == mappings.ToList().FirstOrDefault().Value.Key);
            }
            return false;
        }

        public void RefreshDependOnMappings()
        {
            // Nothing to refresh before DefaultMapping has loaded a non-empty mapping set; this
            // also avoids reading _conversionPlugin while it is still null.
            if (_accountTypeMappings == null || _accountTypeMappings.Count<1)
            {
                return;
            }
            // Reloading and regrouping lets IncludeItem follow changes made to the nominal-code
            // mappings after the defaults were built.
            _accountTypeMappings = _conversionPlugin.Mappers.FirstOrDefault(mapper => mapper.Type == MapperType.NominalCodes).Mappings;
            _lookup = _accountTypeMappings.ToLookup(m => m.Key.Key);
        }

        #endregion

        private IIndexItem GetMapping(IIndexItem fixedItem, IEnumerable<IIndexItem> optionList)
        {
            // Only the first comma-separated entry of the Id tag is used, as the control account
            // number.
            string s1defaultAccountName = GetMatchList(fixedItem, "Id").ToList()[0];
            string linkedAccountID = GetLinkedAccountID(s1defaultAccountName);

            List<IIndexItem> newOptions = optionList.Where(optionItem => IncludeItem(fixedItem, optionItem)).ToList();

            // A tax account that the profiles leave undetermined is left unmapped straight away
            // instead of being marked for creation.
            if (string.Equals(linkedAccountID, UNDETERMINED_TAX_ACCOUNT))
            {
                return new UnmappedIndexItem();
            }

            // Linked-Id match: the first filtered option whose Id tag equals the linked account
            // ID, ignoring case, and that no earlier fixed item took. For example, GST sales (14)
            // with linked account 2310 picks the option whose Id is 2310.
            if (!string.IsNullOrEmpty(linkedAccountID) && System.Convert.ToInt32(linkedAccountID) > 0)
            {
                foreach (IIndexItem item in newOptions)
                {
                    if (linkedAccountID!=null && MatchWord(item.TagValue("Id"), linkedAccountID) && !_selected.ContainsKey(item))
                    {
                        return item;
                    }
                }
            }

            // Tax liability (8) has no linked account, so it is matched by option name against a
            // resource string; _selected is not checked in this step.
            if (!string.IsNullOrEmpty(s1defaultAccountName) && System.Convert.ToInt32(s1defaultAccountName) == (int)ControlAccountName.TaxLiability)
            {
                foreach (IIndexItem item in newOptions)
                {
                    if (string.Equals(item.TagValue("Name"), ResourceUtil.GetString("Mapping_TaxLiabilityValue"), System.StringComparison.CurrentCultureIgnoreCase))
                    {
                        return item;
                    }
                }
            }
            //New Control accounts would be created for these 
            if (IsHiddenControlAccount(s1defaultAccountName) || IsTaxControlAccount(s1defaultAccountName))
            {
                return new CreateNewTargetEntityIndexItem();
            }
            else
            {
                // Any other control account without a match stays unmapped.
                return new UnmappedIndexItem();
            }

        }

        private string GetLinkedAccountID(string S1defaultAccountName)
        {
            // A null string converts to 0, which matches no case and yields null.
            return GetLinkedAccountID(System.Convert.ToInt32(S1defaultAccountName));
        }

        private bool IsHiddenControlAccount(string S1defaultAccountName)
        {
            if (string.IsNullOrEmpty(S1defaultAccountName))
            {
                return false;
            }

            int s1ActName = System.Convert.ToInt32(S1defaultAccountName);

            switch (s1ActName)
            {
                case (int)ControlAccountName.InventoryTransferClearing:
                case (int)ControlAccountName.OtherAssetControl:
                case (int)ControlAccountName.NetIncomeControl:
                case (int)ControlAccountName.SalesTaxRoundOffControl:
                case (int)ControlAccountName.AccountPayable:
                case (int)ControlAccountName.AccountReceivable:
                    return true;
                default:
                    return false;
            }
        }

        private bool IsTaxControlAccount(string S1defaultAccountName)
        {
            if (string.IsNullOrEmpty(S1defaultAccountName))
            {
                return false;
            }

            int s1ActName = System.Convert.ToInt32(S1defaultAccountName);

            switch (s1ActName)
            {
                case (int)ControlAccountName.GSTSales:
                case (int)ControlAccountName.QSTSales:
                case (int)ControlAccountName.PSTSalesBC:
                case (int)ControlAccountName.PSTSalesMB:
                case (int)ControlAccountName.PSTSalesSK:
                case (int)ControlAccountName.GSTPurchase:
                case (int)ControlAccountName.QSTPurchase:
                    return true;
                default:
                    return false;
            }
        }


        /// <summary>
        /// Bank charges, retained earnings, payables, receivables, deposits and prepayments come
        /// from default-account settings; the seven tax control accounts come from the tax-rate
        /// mappings by tax type and purchase or sales side. Any other number yields null, which
        /// GetMapping treats as having no linked account.
        /// </summary>
        private string GetLinkedAccountID(int S1defaultAccountName)
        {
            if (S1defaultAccountName == (int)ControlAccountName.BankCharges)
            {
                return Utility.GetDefaultAccount("BANK_CHARGES");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.RetainedEarningsControl)
            {
                return Utility.GetDefaultAccount("RETAINED_EARNING");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.AccountPayable)
            {
                return Utility.GetDefaultAccount("ACCOUNT_PAYABLE");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.AccountReceivable)
            {
                return Utility.GetDefaultAccount("ACCOUNT_RECEIVABLE");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.ARDepositsAndPrepaidClearing)
            {
                return Utility.GetDefaultAccount("RECEIVABLE_DEPOSITS_AND_PREPAID");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.APPrepaymentsAndPrepaidClearing)
            {
                return Utility.GetDefaultAccount("PAYABLE_PREPAYMENT_AND_PREPAID");
            }
            else if (S1defaultAccountName == (int)ControlAccountName.QSTPurchase)
            {
                return GetLinkedTaxAcctId("QST", false);

            }
            else if (S1defaultAccountName == (int)ControlAccountName.QSTSales)
            {
                return GetLinkedTaxAcctId("QST", true);
            }
            else if (S1defaultAccountName == (int)ControlAccountName.GSTPurchase)
            {
                return GetLinkedTaxAcctId("GST HST", false);
            }
            else if (S1defaultAccountName == (int)ControlAccountName.GSTSales)
            {
                return GetLinkedTaxAcctId("GST HST", true);
            }
            else if (S1defaultAccountName == (int)ControlAccountName.PSTSalesBC)
            {
                return GetLinkedTaxAcctId("PST BC", true);
            }
            else if (S1defaultAccountName == (int)ControlAccountName.PSTSalesMB)
            {
                return GetLinkedTaxAcctId("PST MB", true);
            }
            else if (S1defaultAccountName == (int)ControlAccountName.PSTSalesSK)
            {
                return GetLinkedTaxAcctId("PST SK", true);
            }
            return null;
        }

        private string GetLinkedTaxAcctId(string taxType, bool isSales)
        {
            
            // Each tax-rate pair's key is a source tax profile and its value's Key is the tax
            // type, such as "GST HST"; the first TaxRatesForCanada mapper supplies them.
            ReadOnlyDictionary<IIndexItem, IIndexItem> taxMappings = _conversionPlugin.Mappers.FirstOrDefault(
                            mapper => mapper.Type == MapperType.TaxRatesForCanada).Mappings;


             try
             {

                var taxProfiles = taxMappings.Where(x => x.Value.Key == taxType);

                int? count = taxProfiles?.Count();
                // No profile of this tax type means no linked account.
                if (count == null || count == 0)
                    return null;

                if (count == 1)
                {
                    // With one profile, an empty account number is reported as undetermined rather
                    // than null.
                    var taxProfile = taxMappings.Where(x => x.Value.Key == taxType).SingleOrDefault();
                    var taxAcct = GetTaxAccountNumber(taxProfile, isSales);
                    if (string.IsNullOrEmpty(taxAcct))
                        return UNDETERMINED_TAX_ACCOUNT;
                    else
                        return taxAcct;
                }
                    
                if (count > 1)
                {
                    // Several profiles share this tax type. Non-empty account numbers must all
                    // agree, otherwise the account is undetermined. For example, "2100", "2100"
                    // gives "2100", and "2100", "2200" gives UNDETERMINED_TAX_ACCOUNT. An empty
                    // value is not compared and does not replace the last non-empty value, which is returned.
                    string result = string.Empty;
                    foreach (KeyValuePair<IIndexItem, IIndexItem> taxProfile in
                        taxMappings.Where(x => x.Value.Key == taxType))
                    {
                        string tempResult = GetTaxAccountNumber(taxProfile, isSales);
                        if (!string.IsNullOrEmpty(result)
                            && !string.IsNullOrEmpty(tempResult))

                        {
                            if (!string.Equals(result, tempResult))
                                return UNDETERMINED_TAX_ACCOUNT;
                        }

                        if (!string.IsNullOrEmpty(tempResult))
                            result = tempResult;
                    }
                    // If every profile has an empty number, the empty string is returned;
                    // GetMapping then skips the linked-Id match and falls through to its later
                    // steps.
                    return result;
                }
                

                return null;
             }

            catch
            {
                // Any exception while reading profiles gives null, so the control account is
                // treated as having no linked account.
                return null;
            }

        }

        private string GetTaxAccountNumber(KeyValuePair<IIndexItem, IIndexItem> taxProfile, bool isSales)
        {
            // Guards the default pair that SingleOrDefault returns when nothing matches.
            if (taxProfile.Key == null)
                return null;

            // Purchase accounts come from the profile's ActPur tag, sales accounts from ActSal.
            if (!isSales)
                return taxProfile.Key.TagValue("ActPur");

            return taxProfile.Key.TagValue("ActSal");
        }

        private IEnumerable<string> GetMatchList(IIndexItem item, string tagname)
        {
            // A missing tag gives an empty sequence.
            if (!(item.HasTag(tagname)))
            {
                return new String[0];
            }

            // Only the whole value is trimmed, so "14, 15" splits into "14" and " 15".
            return item.TagValue(tagname).Trim().Split(new char[] { ',' });
        }

        private bool MatchWord(string tagValueToMatch, string word)
        {
            // Comparison uses current-culture ignore-case rules, so "abc" matches "ABC".
            return string.Equals(word, tagValueToMatch, System.StringComparison.CurrentCultureIgnoreCase);
        }

    }
}
