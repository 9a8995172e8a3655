/*
 * Holds one item's stock figures at one location, found by its inventory and location ids:
 * quantity on hand, stock cost, reorder point, last cost and quantity on order. A date and a time
 * are each read as separate DateTime values. All quantities and costs are double. GetDefaultQuery
 * returns the purchase-price SQL with no filter.
 */
using System;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50InventoryPurchasePrice : IRecord
    {
        [Field("lInventId")]
        public int InventoryId { get; set; }

        [Field("lInvLocId")]
        public int LocationId { get; set; }

        [Field("dInStock")]
        public double InStock { get; set; }

        [Field("dCostStk")]
        public double Cost { get; set; }

        [Field("dOrderPt")]
        public double MinQty { get; set; }

        [Field("dLastCost")]
        public double LatestCost { get; set; }

        [Field("dQtyOnOrd")]
        public double QtyOnPurchaseOrder { get; set; }

        [Field("dtASDate")]
        public DateTime Date { get; set; }

        [Field("tmASTime")]
        public DateTime Time { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_INVENTORY_PURCHASE_PRICE")
            };       
        }
    }
}
