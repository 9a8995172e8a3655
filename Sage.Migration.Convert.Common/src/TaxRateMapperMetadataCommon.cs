/*
 * Supplies the tax-rate texts shared by the regional tax mappers, with a Destination heading and
 * mappings that need not be unique. Type is left for the derived classes to set. The texts are
 * derived here, before a derived constructor runs.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class TaxRateMapperMetadataCommon : MapperMetadataBase
    {
        public TaxRateMapperMetadataCommon(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            HeaderFormat = MapperHeadingOptions.Destination; //override for opposite

            Name = "#MapperMetadata_Tax_Desc#";
            SourceTag = "#MapperMetadata_Tax_Source#";
            DestinationTag = "#MapperMetadata_Tax_Destination#";
            MappingUnique = false;
            SetRemainingProperties();
        }

    }
}
