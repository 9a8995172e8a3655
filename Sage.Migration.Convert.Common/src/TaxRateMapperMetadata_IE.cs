using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    /// <summary>
    /// Marks the shared tax-rate metadata as the Irish type and keeps the Destination heading.
    /// </summary>
    public class TaxRateMapperMetadata_IE : TaxRateMapperMetadataCommon
    {

        public TaxRateMapperMetadata_IE(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.TaxRatesForIreland;
        }
    }
}
