/*
 * Supplies a fixed list of 19 control account entries for mapping, keyed by their position in the
 * list. Each entry carries a resource description and two tags: ControlType, the integer value of
 * the SdoControlTypes member, and AccountType, a text account class. GetEntity looks up an entry
 * by key, ListOfKeys returns the list itself and Count gives its size. The list is built once in
 * the constructor, and no member of this class changes it afterwards.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using static Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Entity provider for data source being a .Net entity collection
    /// </summary>
    internal class Sage50ControlAccountProvider : IEntityProvider
    {
        /// <summary>
        /// ListOfKeys yields entries in this order, with keys running from 0 to 18.
        /// </summary>
        readonly List<IIndexItem> _controlAccounts;

        /// <summary>
        /// Entity provider for data source being a .Net entity collection
        /// </summary>
        public Sage50ControlAccountProvider()
        {
            // Post-increment gives the first entry 0. The last entry reads count without
            // incrementing it and gets 18, the value left by the 18 earlier increments.
            var count = 0;
            // Several entries share an AccountType, such as the five tagged VAT, so only the key
            // and the ControlType tell them apart.
            _controlAccounts = new List<IIndexItem>
            {
                CreateItem(count++, CtlAccounts.ca02DebtorsControl,        "AcctRec",      SdoControlTypes.DebtorsControl   ),
                CreateItem(count++, CtlAccounts.ca03CreditorsControl,      "AcctPay",      SdoControlTypes.CreditorsControl  ),
                CreateItem(count++, CtlAccounts.ca04DefaultBank,           "Bank",         SdoControlTypes.DefaultBank      ),
                CreateItem(count++, CtlAccounts.ca18VATLiability,          "VAT",          SdoControlTypes.VATLiability     ),
                CreateItem(count++, CtlAccounts.ca05VATonSales,            "VAT",          SdoControlTypes.VATonSales       ),
                CreateItem(count++, CtlAccounts.ca06VATonPurchase,         "VAT",          SdoControlTypes.VATonPurchase    ),
                CreateItem(count++, CtlAccounts.ca11Accruals,              "VAT",          SdoControlTypes.Accruals         ),
                CreateItem(count++, CtlAccounts.ca19ManualAdjustments,     "VAT",          SdoControlTypes.ManualAdjustments),
                CreateItem(count++, CtlAccounts.ca10DefaultSales,          "Income",       SdoControlTypes.DefaultSales     ),
                CreateItem(count++, CtlAccounts.ca07SalesDiscount,         "Income",       SdoControlTypes.SalesDiscount    ),
                CreateItem(count++, CtlAccounts.ca16CreditCharges,         "Income",       SdoControlTypes.CreditCharges    ),
                CreateItem(count++, CtlAccounts.ca0DefaultPurchase,        "COGS",         SdoControlTypes.DefaultPurchase  ),
                CreateItem(count++, CtlAccounts.ca08PurchaseDiscount,      "COGS",         SdoControlTypes.PurchaseDiscount ),
                CreateItem(count++, CtlAccounts.ca09RetainedEarnings,      "Equity",       SdoControlTypes.RetainedEarnings ),
                CreateItem(count++, CtlAccounts.ca12Prepayments,           "OthCurrAsset", SdoControlTypes.Prepayments      ),
                CreateItem(count++, CtlAccounts.ca13BadDebts,              "Expense",      SdoControlTypes.BadDebts         ),
                CreateItem(count++, CtlAccounts.ca17ExchangeRateVariance,  "Expense",      SdoControlTypes.ExchangeRateVariance  ),
                CreateItem(count++, CtlAccounts.ca15Suspense,              "SuspenseControlAndMispostings", SdoControlTypes.Suspense         ),
                CreateItem(count  , CtlAccounts.ca14Mispostings,           "SuspenseControlAndMispostings", SdoControlTypes.Mispostings      ),
            };
        }

        public string EntityName => "Control Account";

        /// <summary>
        /// Get an entity given its id
        /// </summary>
        /// <param name="id">the id</param>
        /// <returns>the entity</returns>
        public IDataEntity GetEntity(string id)
        {
            // Matches on Key with exact string equality. An id that is not in the list passes null
            // as the item to DataRecord, which still receives the requested id.
            return new DataRecord(id, _controlAccounts.FirstOrDefault(e => e.Key == id));
        }

        /// <summary>
        /// List of ids available
        /// </summary>
        /// <returns>enumerable list of ids</returns>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            // Returns the live list rather than a copy, in construction order.
            return _controlAccounts;
        }

        /// <summary>
        /// Count of entities available
        /// </summary>
        public int Count => _controlAccounts.Count;


        /// <summary>
        /// Create an index item
        /// </summary>
        /// <param name="id">id</param>
        /// <param name="description">description</param>
        /// <param name="acctTypeTag">account type</param>
        private IIndexItem CreateItem(int id, string description, string acctTypeTag, SdoControlTypes controlTypeTag)
        {
            // ToStr turns the int id into the string key, and GetEntity compares against that
            // string, so callers must pass the same text form.
            var result = new IndexItem(id.ToStr(), description);
            // The tag stores the enum's numeric value as text, not its name, so readers must parse
            // it back to an int to recover the control type.
            result.AddTag("ControlType", ((int) controlTypeTag).ToString());
            result.AddTag("AccountType", acctTypeTag);
            return result;
        }
    }
}
