/*
 * Represents one inventory or service item as read from the source, together with its category,
 * stock unit, linked vendor, long description and user-defined fields. Most text values come as a
 * pair of columns, one plain and one with an F suffix. SalesPrices and LatestPurchasePrice have no
 * Field attribute, so they name no column and stay null and zero until they are set.
 * GetDefaultQuery returns the inventory SQL with Utility's fiscal date filter.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50Inventory : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }

        [Field("sName")]
        public string Name { get; set; }

        [Field("sNameF")]
        public string NameF { get; set; }

        [Field("sPartCode")]
        public string PartCode { get; set; }

        [Field("bInactive")]
        public bool Inactive { get; set; }

        /// <summary>
        /// IsService is its own flag. InternalServiceActivity, read from bIntServ, is a separate
        /// flag.
        /// </summary>
        [Field("bService")]
        public bool IsService { get; set; }

        /// <summary>
        /// Decimal here, while S50InventoryPurchasePrice reads the same dInStock and dCostStk
        /// columns as double.
        /// </summary>
        [Field("dInStock")]
        public decimal InStock { get; set; }

        [Field("dCostStk")]
        public decimal CostOfGoods { get; set; }

        [Field("lAcNAsset")]
        public int LinkAssetAccount { get; set; }

        [Field("lAcNRev")]
        public int LinkRevenueAccount { get; set; }

        [Field("lAcNExp")]
        public int LinkExpenseAccount { get; set; }

        [Field("dBldQty")]
        public decimal BuildQty { get; set; }

        [Field("dOrderPt")]
        public decimal ReorderLevel { get; set; }

        [Field("bIntServ")]
        public bool InternalServiceActivity { get; set; }

        public IList<S50InventorySalePrice> SalesPrices { get; set; } 

        public double LatestPurchasePrice { get; set; }

        [Field("sCatName")]
        public string CategoryName { get; set; }

        [Field("sCatNameF")]
        public string CategoryNameF { get; set; }

        [Field("sStockUnit")]
        public string StockUnit { get; set; }

        [Field("sStockUntF")]
        public string StockUnitF { get; set; }

        /// <summary>
        /// Holds the id of the vendor linked to this item. VendorPartCode and the two vendor name
        /// columns describe that same vendor.
        /// </summary>
        [Field("lVenId")]
        public int VendorId { get; set; }

        [Field("sVenPartCode")]
        public string VendorPartCode { get; set; }

        [Field("sVendorDesc")]
        public string VendorName { get; set; }

        [Field("sVendorDescF")]
        public string VendorNameF { get; set; }

        [Field("sUsrDfnd1")]
        public string AdditionalField1 { get; set; }

        [Field("sUsrDfnd2")]
        public string AdditionalField2 { get; set; }

        [Field("sUsrDfnd3")]
        public string AdditionalField3 { get; set; }

        [Field("sUsrDfnd4")]
        public string AdditionalField4 { get; set; }

        [Field("sUsrDfnd5")]
        public string AdditionalField5 { get; set; }

        [Field("sLongDesc")]
        public string LongDescription { get; set; }

        [Field("sLongDescF")]
        public string LongDescriptionF { get; set; }

        [Field("NoLines")]
        public long NoLines { get; set; }

        /// <summary>
        /// This query carries the fiscal date filter, unlike the sale-price and purchase-price
        /// queries, which have none.
        /// </summary>
        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_INVENTORY"),
                Filter = new List<QueryFilter>()
                {
                    Utility.GetFiscalDateFilter()
                }
            };
        }
    }
}
