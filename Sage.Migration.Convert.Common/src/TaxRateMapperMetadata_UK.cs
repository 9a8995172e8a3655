using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    /// <summary>
    /// Marks the shared tax-rate metadata as the UK type and keeps the Destination heading.
    /// </summary>
    public class TaxRateMapperMetadata_UK : TaxRateMapperMetadataCommon
    {

        public TaxRateMapperMetadata_UK(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.TaxRatesForUk;
        }
    }
}
