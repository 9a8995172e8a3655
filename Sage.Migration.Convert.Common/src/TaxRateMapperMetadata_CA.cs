using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    /// <summary>
    /// Marks the mapper as the Canadian tax type and switches the heading back to Source. The texts
    /// are already derived at that point, and they do not use the heading.
    /// </summary>
    public class TaxRateMapperMetadata_CA : TaxRateMapperMetadataCommon
    {
        public TaxRateMapperMetadata_CA(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.TaxRatesForCanada;
            HeaderFormat = MapperHeadingOptions.Source;
        }

    }
}
