/*
 * Converts an S50Inventory source record into an XML-serializable Inventory element with nested
 * InventorySalePrice children. MapRecord copies the record's scalar fields into attributes and
 * writes the three link account values as strings. It then builds one InventorySalePrice per
 * source sale price by calling that class's own MapRecord. Both MapRecord methods return without
 * changing anything when given a record of another type, so the caller must pass the matching
 * record kind.
 */
using System.Collections.Generic;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    /// <summary>
    /// Entity Name: Inventory
    /// </summary>
    [XmlRoot("Inventory")]
    public class Inventory : S50XMLBase
    {
        /// <summary>
        /// Gets or sets the InventoryID
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the name of the Description
        /// </summary>
        [XmlAttribute]
        public string Name { get; set; }

        [XmlAttribute]
        public string NameF { get; set; }

        [XmlAttribute]
        public string Code { get; set; }

        [XmlAttribute]
        public bool Inactive { get; set; }

        [XmlAttribute]
        public bool IsService { get; set; }

        [XmlAttribute]
        public decimal InStock { get; set; }

        [XmlAttribute]
        public decimal CostInStock { get; set; }

        [XmlAttribute]
        public string LinkAccountAsset { get; set; }

        [XmlAttribute]
        public string LinkAccountRevenue { get; set; }

        [XmlAttribute]
        public string LinkAccountExpense { get; set; }

        [XmlAttribute]
        public decimal ReorderLevel { get; set; }

        [XmlAttribute]
        public decimal BuildQty { get; set; }

        [XmlAttribute]
        public bool InternalServiceActivity { get; set; }

        [XmlAttribute]
        public bool ActivityType { get; set; }

        [XmlAttribute]
        public double LatestPurchasePrice { get; set; }

        [XmlAttribute]
        public string CategoryName { get; set; }

        [XmlAttribute]
        public string CategoryNameF { get; set; }

        [XmlAttribute]
        public string StockUnit { get; set; }

        [XmlAttribute]
        public string StockUnitF { get; set; }

        [XmlAttribute]
        public int VendorId { get; set; }

        [XmlAttribute]
        public string VendorPartCode { get; set; }

        [XmlAttribute]
        public string VendorName { get; set; }

        [XmlAttribute]
        public string VendorNameF { get; set; }

        [XmlAttribute]
        public string AdditionalField1 { get; set; }

        [XmlAttribute]
        public string AdditionalField2 { get; set; }

        [XmlAttribute]
        public string AdditionalField3 { get; set; }

        [XmlAttribute]
        public string AdditionalField4 { get; set; }

        [XmlAttribute]
        public string AdditionalField5 { get; set; }

        [XmlAttribute]
        public string LongDescription { get; set; }

        [XmlAttribute]
        public string LongDescriptionF { get; set; }

        /// <summary>
        /// Has no XmlAttribute, so it is written as a child element holding one entry per price;
        /// MapRecord leaves it null when the source list is null.
        /// </summary>
        public List<InventorySalePrice> SalesPrices { get; set; }

        public override void MapRecord(IRecord record)
        {
            // A null record, or a record of any other type, gives null here, and the method leaves
            // every property untouched.
            var rec = record as S50Inventory;
            if (rec == null)
            {
                return;
            }

            Id = rec.Id;
            Name = rec.Name;
            NameF = rec.NameF;
            // Source and target names differ here: PartCode becomes Code, and further down
            // CostOfGoods becomes CostInStock.
            Code = rec.PartCode;
            Inactive = rec.Inactive;
            IsService = rec.IsService;
            InStock = rec.InStock;
            CostInStock = rec.CostOfGoods;
            // Each link account value is kept in its ToString form, because the target properties
            // are strings.
            LinkAccountAsset = rec.LinkAssetAccount.ToString();
            LinkAccountRevenue = rec.LinkRevenueAccount.ToString();
            LinkAccountExpense = rec.LinkExpenseAccount.ToString();
            ReorderLevel = rec.ReorderLevel;
            BuildQty = rec.BuildQty;
            InternalServiceActivity = rec.InternalServiceActivity;
            // Set to true for every mapped record, whatever the source data holds.
            ActivityType = true;
            LatestPurchasePrice = rec.LatestPurchasePrice;
            CategoryName = rec.CategoryName;
            CategoryNameF = rec.CategoryNameF;
            StockUnit = rec.StockUnit;
            StockUnitF = rec.StockUnitF;
            VendorId = rec.VendorId;
            VendorPartCode = rec.VendorPartCode;
            VendorName = rec.VendorName;
            VendorNameF = rec.VendorNameF;
            AdditionalField1 = rec.AdditionalField1;
            AdditionalField2 = rec.AdditionalField2;
            AdditionalField3 = rec.AdditionalField3;
            AdditionalField4 = rec.AdditionalField4;
            AdditionalField5 = rec.AdditionalField5;
            LongDescription = rec.LongDescription;
            LongDescriptionF = rec.LongDescriptionF;

            // A null source list leaves SalesPrices as it was; an empty source list creates the
            // list if needed but adds nothing.
            if (rec.SalesPrices != null)
            {
                // An existing list is kept and appended to, so mapping twice onto the same object
                // adds the prices a second time.
                if (this.SalesPrices == null)
                {
                    this.SalesPrices = new List<InventorySalePrice>();
                }

                foreach (var salePrice in rec.SalesPrices)
                {
                    var invSalePrice = new InventorySalePrice();
                    // An entry that is not an S50InventorySalePrice produces a price object with
                    // default values, which is still added to the list.
                    invSalePrice.MapRecord(salePrice);
                    this.SalesPrices.Add(invSalePrice);
                }
            }
        }
    }

    /// <summary>
    /// Items of the SalesPrices list are written under this element name.
    /// </summary>
    [XmlType("InventorySalePrice")]
    public class InventorySalePrice : S50XMLBase
    {
        [XmlAttribute]
        public int InventoryId { get; set; }

        [XmlAttribute]
        public int PriceListId { get; set; }

        [XmlAttribute]
        public string Currency { get; set; }

        [XmlAttribute]
        public bool Specified { get; set; }

        [XmlAttribute]
        public decimal Price { get; set; }

        public override void MapRecord(IRecord record)
        {
            // A null or non-matching record leaves all five properties at their defaults.
            var rec = record as S50InventorySalePrice;
            if (rec == null)
            {
                return;
            }

            InventoryId = rec.InventoryId;
            PriceListId = rec.PriceListId;
            Currency = rec.Currency;
            Specified = rec.Specified;
            Price = rec.Price;
        }
    }
}
