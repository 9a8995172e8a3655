/*
 * Turns each source price list into two price types with the same localized name. One is a product
 * price type under OtherListType, and the other a service rate type under OtherListType + 1;
 * inventory prices and service rates refer to these. Only the first ten lists are kept, and later
 * ones are warned about and skipped.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ImportPriceList : ImportEntityBase
    {
        /// <summary>
        /// Counted against product_price_types. Both lists grow together, so this caps the service
        /// rate types too.
        /// </summary>
        private const int PRICE_LIST_MAX = 10;

        /// <summary>
        /// Returns false only for a source that is not a PriceList. Both type lists are created on
        /// the first call if absent.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            PriceList priceList = source as PriceList;

            if (priceList == null)
            {
                return false;
            }
            if (Entity.business.business_settings.service_rate_types == null)
            {
                Entity.business.business_settings.service_rate_types = new List<PriceRateType>();
            }
            if (Entity.business.business_settings.product_price_types == null)
            {
                Entity.business.business_settings.product_price_types = new List<PriceRateType>();
            }
            var currentCulture =  System.Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();

            // For example, with ten product types already present, an eleventh list is reported
            // with its localized description. It returns true, so processing goes on without it.
            if (Entity.business.business_settings.product_price_types.Count >= PRICE_LIST_MAX)
            {
                Status.Warn(StatusArea.Plugin, string.Format(ResourceUtil.GetString("ErrorReport_PriceListOverCapacity"), (currentCulture == "fr" || currentCulture == "fr-ca" ? priceList.DescriptionF : priceList.Description)), 0, "", MessageDetailLevel.No);
                return true;
            }

            var productPriceType = new PriceRateType();
            productPriceType.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.OtherListType, priceList.Id.ToStr());
            productPriceType.name = currentCulture == "fr" || currentCulture == "fr-ca" ? priceList.DescriptionF : priceList.Description;
            Validate(productPriceType, productPriceType.id);
            Entity.business.business_settings.product_price_types.Add(productPriceType);

            var servicePriceType = new PriceRateType();
            servicePriceType.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.OtherListType + 1, priceList.Id.ToStr());
            servicePriceType.name = currentCulture == "fr" || currentCulture == "fr-ca" ? priceList.DescriptionF : priceList.Description;
            Validate(servicePriceType, servicePriceType.id);
            Entity.business.business_settings.service_rate_types.Add(servicePriceType);

            return true;
        }

        protected override void ResetEntities()
        {
        }

        protected override void SaveEntity(ISourceEntity source)
        {
        }

    }
}
