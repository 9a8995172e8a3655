/*
 * Describes the default-account mapping page, with placeholder tags. Its heading option defaults
 * to Source, where the control-account page defaults to Destination. The base class then derives
 * the remaining texts.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class DefaultAccountMapperMetaData : MapperMetadataBase
    {
        public DefaultAccountMapperMetaData(string sourceProduct, string targetProduct,
            MapperHeadingOptions headingOption = MapperHeadingOptions.Source)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.DefaultAccounts;
            HeaderFormat = headingOption;

            Name = "#MapperMetadata_DefaultAccount_Desc#";
            SourceTag = "#MapperMetadata_DefaultAccount_Source#";
            DestinationTag = "#MapperMetadata_DefaultAccount_Destination#";
            SetRemainingProperties();
        }

    }

}
