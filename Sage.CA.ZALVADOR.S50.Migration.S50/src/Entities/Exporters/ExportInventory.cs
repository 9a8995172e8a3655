/*
 * Builds the inventory export. It reads the migration option that decides whether inactive items
 * are filtered, then loads inventory items, sale prices and purchase prices through the base
 * exporter. Each item gets its sale prices and one purchase cost attached, and the linked items go
 * to MapEntitiesToXml, whose result is the exported count. Loading stops with null as soon as any
 * of the three record sets reports no data.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;
using Sage.UK.ZALVADOR.Migration.Wizard;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportInventory : S50ExporterBase
    {
        public override string SectionName { get { return "InventoryDetails"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        /// <summary>
        /// Holds the options page model that GetInventoryRecords reads; only the constructor sets
        /// it.
        /// </summary>
        private IPageContentHandler _pageContent;

        public ExportInventory(IExportWriter writer, XmlDocument docMapping, IPageContentHandler pageContent) : base(writer, docMapping)
        {
            _pageContent = pageContent;
        }
    
        protected override int ExportEntities()
        {
            return AddInventoryDetails();
        }

        private int AddInventoryDetails()
        {

            IEnumerable<S50Inventory> inventoryRecords = GetInventoryRecords();
            int valuesExported = MapEntitiesToXml<S50Inventory, Inventory>(ref inventoryRecords);
            return valuesExported;
        }

        /// <summary>
        /// Gets linked pervasive inventory data
        /// </summary>
        /// <returns></returns>
        private IEnumerable<S50Inventory> GetInventoryRecords()
        {
            var mappingModel = _pageContent.PageContent(Pages.S50PageName.PAGE_OPTION) as MappingModel;
            // Stays false unless the options mapping holds an Inventory question whose answer key
            // converts to the AllInventoryItems_WithinEndDate value. If several Inventory keys
            // exist, the last one checked decides, and a non-numeric answer key makes
            // Convert.ToInt32 throw.
            var inc_zero_qty_lines = false;
            // The zero-quantity option is read from the answer to the inventory question on the
            // options page. A missing options model throws here.
            foreach (IGenericMapper mapping in mappingModel.Mappers)
            {
                if (mapping.Type == MapperType.MigrationOptions)
                {
                    foreach (IIndexItem Iindex in mapping.Mappings.Keys)
                    {
                        if (Iindex.Key.Equals(EQuestionIds.Inventory.ToString()))
                        {
                            inc_zero_qty_lines = MigrationOptions.AllInventoryItems_WithinEndDate.ToShort() == (Convert.ToInt32(mapping.Mappings[Iindex].Key));
                        }
                    }
                }
            }
            IEnumerable<S50Inventory> inventories = null;
            if (GetEntities(ref inventories) == PreScan.NoData)
            {
                return null;
            }
            // When the option is set, inactive items are kept only if they have at least one line
            // (NoLines > 0); active items are kept whatever their line count.
            if (inc_zero_qty_lines)
            {
                inventories = inventories.Where(u => !u.Inactive || u.NoLines > 0).ToList();
            }
            IEnumerable<S50InventorySalePrice> salePrices = null;
            if (GetEntities(ref salePrices) == PreScan.NoData)
            {
                return null;
            }
            IEnumerable<S50InventoryPurchasePrice> purchasePrice = null;
            if (GetEntities(ref purchasePrice) == PreScan.NoData)
            {
                return null;
            }

            foreach (var inventoryItem in inventories)
            {
                // Prices are matched on InventoryId and null entries are skipped, so an item with
                // no matching price gets an empty list rather than null.
                inventoryItem.SalesPrices = salePrices.Where(sPrice => sPrice != null && sPrice.InventoryId == inventoryItem.Id).ToList();
                // Purchase records for the item are sorted by ascending Date and then Time, and
                // only the first one supplies LatestCost. An item with no purchase record keeps
                // whatever LatestPurchasePrice it already had.
                var tPurchase = purchasePrice.Where(pPrice => pPrice != null && pPrice.InventoryId == inventoryItem.Id)
                    .OrderBy(pPrice => pPrice.Date)
                    .ThenBy(pPrice => pPrice.Time)
                    .Take(1)
                    .ToList();
                if (tPurchase != null && tPurchase.Count > 0)
                {
                    inventoryItem.LatestPurchasePrice = tPurchase[0].LatestCost;
                }
            }

            return inventories;
        }
    }
}
