/*
 * Holds one selling price for an inventory item, found by the item id, currency code and price
 * list id, with a Specified flag and a decimal price. GetDefaultQuery returns the sale-price SQL
 * with no filter. S50Inventory has a SalesPrices list of this type.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50InventorySalePrice : IRecord
    {
        [Field("lInventId")]
        public int InventoryId { get; set; }

        [Field("sCurrCode")]
        public string Currency { get; set; }

        [Field("lPrcListId")]
        public int PriceListId { get; set; }

        [Field("bSpecified")]
        public bool Specified { get; set; }

        [Field("dPrice")]
        public decimal Price { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_INVENTORY_SALE_PRICE")
            };
        }
    }
}
