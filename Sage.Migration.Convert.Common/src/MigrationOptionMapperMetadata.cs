/*
 * Describes the migration-option mapping page with placeholder tags and a Source heading. The base
 * class then derives the remaining texts.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class MigrationOptionMapperMetadata : MapperMetadataBase
    {

        public MigrationOptionMapperMetadata(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.MigrationOptions;
            HeaderFormat = MapperHeadingOptions.Source;

            Name = "#MapperMetadata_MigrationOption_Desc#";
            SourceTag = "#MapperMetadata_MigrationOption_Source#";
            DestinationTag = "#MapperMetadata_MigrationOption_Destination#";
            SetRemainingProperties();
        }

    }

}
