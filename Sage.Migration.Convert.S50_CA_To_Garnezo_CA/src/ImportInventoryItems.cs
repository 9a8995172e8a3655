/*
 * Turns one inventory record into either a service or a stock item in Entity.business, chosen by
 * IsService. Both branches fill localized names, revenue and expense ledger accounts, supplier,
 * unit cost, prices and notes. Missing accounts fall back to defaults read from business_settings
 * at the time the item is processed. Prices point at the types made by ImportPriceList: services
 * through the OtherListType + 1 prefix, stock items through OtherListType. Nothing is kept between
 * records besides what is added to Entity.business.
 */
using System;
using System.Threading;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Inventory = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Inventory;
using System.Text;
using DataPrefix = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.DataPrefix;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ImportInventoryItems : ImportEntityBase
    {
        /// <summary>
        /// Returns false only when the source is not an Inventory. Every inventory record is added
        /// and true returned, even after account warnings.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            Inventory inventory = source as Inventory;
            
            if (inventory == null)
            {
                return false;
            }

            // Only the two-letter language is compared below. A French culture selects the F
            // fields, and any other language the English ones.
            var currentCulture = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();

            if (inventory.IsService)
            {
                // The list is created on the first service, so it stays null if no service is
                // processed.
                if (Entity.business.services == null)
                {
                    Entity.business.services = new System.Collections.Generic.List<Service>();
                }

                var service = new Service();
                // The ID joins the prefix for the inventory type with the source id.
                service.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixInventoryType(inventory.IsService),
                    inventory.Id.ToStr());
                service.item_code = inventory.Code;
                service.description = currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.NameF : inventory.Name;
                // A revenue account that converts to 0 or less counts as missing. A warning names
                // the item and the default, and the service sales default from business settings
                // is used instead.
                if (inventory.LinkAccountRevenue.ToInt() > 0)
                {
                    service.sales_ledger_account_id = BelviVanImportHelper.GetItemId(
                        DataPrefix.Account, inventory.LinkAccountRevenue);
                }
                else
                {
                    Status.Warn(
                        StatusArea.Plugin,
                        string.Format(ResourceUtil.GetString("ErrorReport_InventorySalesAcctNotValid"), service.description,
                            Entity.business.business_settings.service_sales_ledger_account_id), 0, "",
                        MessageDetailLevel.No);
                    service.sales_ledger_account_id = Entity.business.business_settings.service_sales_ledger_account_id;
                }
                // A missing expense account falls back to the general purchase_ledger_account_id,
                // not a service-specific one.
                if (inventory.LinkAccountExpense.ToInt() > 0)
                {
                    service.purchase_ledger_account_id = BelviVanImportHelper.GetItemId(
                        DataPrefix.Account, inventory.LinkAccountExpense);
                }
                else
                {
                    Status.Warn(
                        StatusArea.Plugin,
                        string.Format(ResourceUtil.GetString("ErrorReport_InventoryExpenseAcctNotValid"), service.description,
                           Entity.business.business_settings.purchase_ledger_account_id), 0, "",
                        MessageDetailLevel.No);
                    service.purchase_ledger_account_id = Entity.business.business_settings.purchase_ledger_account_id;
                }
                service.usual_supplier_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixContactType("Vendor"), inventory.VendorId.ToStr());
                service.purchase_description = currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.VendorNameF : inventory.VendorName;
                // Unit cost is total stock cost over quantity, rounded to two places away from
                // zero. For example, 1.25 over 10 is 0.125, stored as 0.13. Zero stock gives 0
                // instead of a division.
                service.cost_price = (inventory.InStock != 0M) ? (Decimal?)decimal.Round((inventory.CostInStock / inventory.InStock), 2, MidpointRounding.AwayFromZero) : 0M;
             
                //rates
                if (service.sales_rates == null)
                {
                    service.sales_rates = new System.Collections.Generic.List<ServiceSalesRate>();
                }

                // Prices whose list fails IsPriceListIdValid are skipped without a warning.
                foreach (InventorySalePrice price in inventory.SalesPrices)
                {
                    if (BelviVanImportHelper.IsPriceListIdValid(Entity, price.PriceListId))
                    {
                        var rate = new ServiceSalesRate();
                        rate.id = ConvertHelper.GetProductPriceId(price.InventoryId.ToStr(), price.PriceListId.ToStr());
                        // The + 1 prefix matches the service rate type IDs that ImportPriceList
                        // creates for the same price list id.
                        rate.service_rate_type_id = BelviVanImportHelper.GetItemId(DataPrefix.OtherListType + 1, price.PriceListId.ToStr());
                        rate.price = price.Price;
                        Validate(rate, rate.id);
                        service.sales_rates.Add(rate);
                    }
                }

                var notes = new StringBuilder();
                // If either language has a long description, the current language's one becomes
                // the first line.
                if (!String.IsNullOrEmpty(inventory.LongDescription) || !String.IsNullOrEmpty(inventory.LongDescriptionF))
                    notes.AppendLine(currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.LongDescriptionF : inventory.LongDescription);

                // Each non-empty additional field adds its own line, in order 1 to 5. With nothing
                // added, notes is an empty string.
                if (!String.IsNullOrEmpty(inventory.AdditionalField1))
                    notes.AppendLine(inventory.AdditionalField1);
                if (!String.IsNullOrEmpty(inventory.AdditionalField2))
                    notes.AppendLine(inventory.AdditionalField2);
                if (!String.IsNullOrEmpty(inventory.AdditionalField3))
                    notes.AppendLine(inventory.AdditionalField3);
                if (!String.IsNullOrEmpty(inventory.AdditionalField4))
                    notes.AppendLine(inventory.AdditionalField4);
                if (!String.IsNullOrEmpty(inventory.AdditionalField5))
                    notes.AppendLine(inventory.AdditionalField5);
                
                //Form notes from user defined fields
                service.notes = notes.ToString();


                // The finished service is validated after its rates were validated one by one, and
                // before it joins the list.
                Validate(service, service.id);
                Entity.business.services.Add(service);
            }
            else
            {
                // Created on the first stock item, so it stays null when every record is a
                // service.
                if (Entity.business.stock_items == null)
                {
                    Entity.business.stock_items = new System.Collections.Generic.List<StockItem>();
                }

                var stockitem = new StockItem();
                stockitem.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixInventoryType(inventory.IsService),
                   inventory.Id.ToStr());
                stockitem.item_code = inventory.Code;
                stockitem.description = currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.NameF : inventory.Name;
                // Stock items fall back to the product sales and purchase defaults rather than the
                // service ones used above.
                if (inventory.LinkAccountRevenue.ToInt() > 0)
                {
                    stockitem.sales_ledger_account_id = BelviVanImportHelper.GetItemId(
                        DataPrefix.Account, inventory.LinkAccountRevenue);
                }
                else
                {
                    Status.Warn(
                        StatusArea.Plugin,
                        string.Format(ResourceUtil.GetString("ErrorReport_InventorySalesAcctNotValid"), stockitem.description,
                            Entity.business.business_settings.product_sales_ledger_account_id), 0, "",
                        MessageDetailLevel.No);
                    stockitem.sales_ledger_account_id = Entity.business.business_settings.product_sales_ledger_account_id;
                }
                if (inventory.LinkAccountExpense.ToInt() > 0)
                {
                    stockitem.purchase_ledger_account_id = BelviVanImportHelper.GetItemId(
                        DataPrefix.Account, inventory.LinkAccountExpense);
                }
                else
                {
                    Status.Warn(
                        StatusArea.Plugin,
                        string.Format(ResourceUtil.GetString("ErrorReport_InventoryExpenseAcctNotValid"), stockitem.description,
                            Entity.business.business_settings.product_purchase_ledger_account_id), 0, "",
                        MessageDetailLevel.No);
                    stockitem.purchase_ledger_account_id = Entity.business.business_settings.product_purchase_ledger_account_id;
                }
                // Same unit cost rule as services: for example, 100 over 8 in stock gives 12.50,
                // and zero stock gives 0.
                stockitem.cost_price = (inventory.InStock != 0M) ? (Decimal?)decimal.Round((inventory.CostInStock / inventory.InStock), 2, MidpointRounding.AwayFromZero) : 0M;
                stockitem.usual_supplier_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixContactType("Vendor"), inventory.VendorId.ToStr());
                // Unlike services, stock items also carry the supplier part code and the reorder
                // level.
                stockitem.supplier_part_number = inventory.VendorPartCode;
                stockitem.purchase_description = currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.VendorNameF : inventory.VendorName;
                stockitem.reorder_level = inventory.ReorderLevel;
            
                //price list
                if (stockitem.sales_prices == null)
                {
                    stockitem.sales_prices = new System.Collections.Generic.List<ProductSalesPrice>();
                }

                foreach (InventorySalePrice price in inventory.SalesPrices)
                {
                    if (BelviVanImportHelper.IsPriceListIdValid(Entity, price.PriceListId))
                    {
                        var rate = new ProductSalesPrice();
                        rate.id = ConvertHelper.GetProductPriceId(price.InventoryId.ToStr(), price.PriceListId.ToStr());
                        // Plain OtherListType matches the product price type IDs that
                        // ImportPriceList creates for the same price list id.
                        rate.product_sales_price_type_id = BelviVanImportHelper.GetItemId(DataPrefix.OtherListType, price.PriceListId.ToStr());
                        rate.price = price.Price;
                        Validate(rate, rate.id);
                        stockitem.sales_prices.Add(rate);
                    }
                }

                // Notes are built the same way as for services.
                var notes = new StringBuilder();
                if (!String.IsNullOrEmpty(inventory.LongDescription) || !String.IsNullOrEmpty(inventory.LongDescriptionF))
                    notes.AppendLine(currentCulture == "fr" || currentCulture == "fr-ca" ? inventory.LongDescriptionF : inventory.LongDescription);

                if (!String.IsNullOrEmpty(inventory.AdditionalField1))
                    notes.AppendLine(inventory.AdditionalField1);
                if (!String.IsNullOrEmpty(inventory.AdditionalField2))
                    notes.AppendLine(inventory.AdditionalField2);
                if (!String.IsNullOrEmpty(inventory.AdditionalField3))
                    notes.AppendLine(inventory.AdditionalField3);
                if (!String.IsNullOrEmpty(inventory.AdditionalField4))
                    notes.AppendLine(inventory.AdditionalField4);
                if (!String.IsNullOrEmpty(inventory.AdditionalField5))
                    notes.AppendLine(inventory.AdditionalField5);

                //Form notes from user defined fields
                stockitem.notes = notes.ToString();

                Validate(stockitem, stockitem.id);

                Entity.business.stock_items.Add(stockitem);
            }

            return true;
        }

        /// <summary>
        /// Nothing is reset or saved per record; ProcessEntity adds each item to Entity.business
        /// directly.
        /// </summary>
        protected override void ResetEntities()
        {
        }

        protected override void SaveEntity(ISourceEntity source)
        {
        }

    }
}
