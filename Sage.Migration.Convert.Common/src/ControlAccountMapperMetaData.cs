/*
 * Describes the control-account mapping page. It sets the mapper type, a heading option
 * (Destination by default) and placeholder tags, then lets the base class derive the remaining
 * texts.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{

    public class ControlAccountMapperMetaData : MapperMetadataBase
    {

        public ControlAccountMapperMetaData(string sourceProduct, string targetProduct,
            MapperHeadingOptions headingOption = MapperHeadingOptions.Destination)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.ControlAccounts;
            HeaderFormat = headingOption;

            Name = "#MapperMetadata_ControlAccount_Desc#";
            SourceTag = "#MapperMetadata_ControlAccount_Source#";
            DestinationTag = "#MapperMetadata_ControlAccount_Destination#";
            // This call must come last, because it formats its texts from Name, SourceTag and
            // DestinationTag set just above.
            SetRemainingProperties();
        }

    }

}
