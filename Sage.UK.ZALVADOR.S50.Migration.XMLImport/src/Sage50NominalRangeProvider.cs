/*
 * Describes the nominal code ranges of a chart of accounts, each as a span from Low to High with a
 * name and a CategoryType. The constructor builds the entries in order, and the id counter numbers
 * them 1 to 18 as it goes. GetEntity, ListOfKeys and Count read the resulting list in the same way
 * as the other providers.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using static Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Entity provider for data source being a .Net entity collection
    /// </summary>
    internal class Sage50NominalRangeProvider : IEntityProvider
    {
        /// <summary>
        /// Counter shared by every CreateItem call on one instance. It starts at 0 and is
        /// pre-incremented, so keys begin at 1.
        /// </summary>
        int id;

        /// <summary>
        /// Only the member name reaches the tags, through ToString, so these numeric values never
        /// appear in any tag text.
        /// </summary>
        public enum CategoryType
        {
            Unknown         = 000,
            Sales           = 001,
            Purchase        = 081,
            Expenses        = 161,
            Overheads       = 241,
            FixedAssets     = 321,
            CurrentAssets   = 401,
            CurrentLiab     = 481,
            LongTermLiab    = 561,
            CapitalReserves = 641,
            Taxation        = 721,
        }

        readonly List<IIndexItem> _nominalRanges;

        /// <summary>
        /// Entity provider for data source being a .Net entity collection
        /// </summary>
        public Sage50NominalRangeProvider()
        {
            // Ranges ascend and do not overlap, but some numbers fall in no range, such as 2000 to
            // 2099, 6000 to 6399, 7000 to 7099 and 8000 to 9899. Several spans share a category,
            // such as the five CurrentAssets ranges.
            _nominalRanges = new List<IIndexItem>
            {
                CreateItem(    1, 1099, "Fixed Assets"           , CategoryType.FixedAssets),
                CreateItem( 1100, 1199, "Accounts Receivable"    , CategoryType.CurrentAssets),
                CreateItem( 1200, 1239, "Bank"                   , CategoryType.CurrentAssets),
                CreateItem( 1240, 1299, "Credit Cards"           , CategoryType.CurrentAssets),
                CreateItem( 1300, 1499, "Other Current Assets"   , CategoryType.CurrentAssets),
                CreateItem( 1500, 1999, "Other Assets"           , CategoryType.CurrentAssets),
                CreateItem( 2100, 2199, "Accounts Payable"       , CategoryType.CurrentLiab),
                CreateItem( 2200, 2299, "VAT"                    , CategoryType.CurrentLiab),
                CreateItem( 2300, 2499, "Long Term Liabilities"  , CategoryType.LongTermLiab),
                CreateItem( 2500, 2599, "Loans"                  , CategoryType.LongTermLiab),
                CreateItem( 2600, 2999, "Other Current Liabilities", CategoryType.CurrentLiab),
                CreateItem( 3000, 3999, "Owners Equity / Capital", CategoryType.CapitalReserves),
                CreateItem( 4000, 4999, "Income"                 , CategoryType.Sales),
                CreateItem( 5000, 5999, "Cost Of Sale"           , CategoryType.Expenses),
                CreateItem( 6400, 6999, "Other Expenses"          , CategoryType.Expenses),
                CreateItem( 7100, 7999, "Expenses"               , CategoryType.Expenses),
                CreateItem( 9900, 9997, "Suspense"               , CategoryType.Expenses),
                CreateItem( 9998, 9999, "Suspense Control and Mispostings", CategoryType.Expenses),
            };
        }
        public string EntityName => "Nominal Range";

        public IDataEntity GetEntity(string id)
        {
            // Matches on the running key, not on a range bound: the third range, Bank (1200 to
            // 1239), has the key made from 3.
            return new DataRecord(id, _nominalRanges.FirstOrDefault(e => e.Key == id));
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _nominalRanges;
        }

        public int Count => _nominalRanges.Count;

        private IIndexItem CreateItem(int low, int high, string name, CategoryType category)
        {
            // The key comes from the id field, which rises by one for each item, so every range
            // has its own key and GetEntity finds it.
            var result = new IndexItem((++id).ToStr(), name);
            // D4 pads to four digits, so 1 becomes "0001" while 9999 stays "9999", keeping every
            // Low and High tag four characters long.
            result.AddTag("Low"       , low.ToString("D4"));
            result.AddTag("High"      , high.ToString("D4"));
            result.AddTag("Name"      , name);
            // Stores the enum name, such as "CurrentLiab", not its number.
            result.AddTag("Category"  , category.ToString());
            return result;
        }
    }
}
