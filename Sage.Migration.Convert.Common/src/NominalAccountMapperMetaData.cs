/*
 * Describes the nominal-account mapping page. It keeps the Destination heading by default, is
 * excluded from reports and switches grid optimisation on. The two flags do not feed the derived
 * texts, so setting them before SetRemainingProperties changes none of those texts.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{

    public class NominalAccountMapperMetaData : MapperMetadataBase
    {

        public NominalAccountMapperMetaData(string sourceProduct, string targetProduct,
            MapperHeadingOptions headingOption = MapperHeadingOptions.Destination)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.NominalCodes;
            HeaderFormat = headingOption;

            Name = "#MapperMetadata_NominalAccount_Desc#";
            SourceTag = "#MapperMetadata_NominalAccount_Source#";
            DestinationTag = "#MapperMetadata_NominalAccount_Destination#";

            IncludeInReports = false;
            OptimizeGridOptions = true;

            SetRemainingProperties();

        }

    }

}
