/*
 * Describes the department mapping page, taking its texts from resources. The heading is fixed to
 * Destination and grid optimisation is switched on. SetRemainingProperties runs last because it
 * formats its texts from Name and the tags.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Properties;

namespace Sage.Migration.Convert.Common
{
    public class DepartmentMapperMetaData : MapperMetadataBase
    {

        public DepartmentMapperMetaData(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.Departments;
            HeaderFormat = MapperHeadingOptions.Destination;
            Name = Resources.DeptMappingDescription;

            SourceTag = Resources.DeptSourceTag;
            DestinationTag = Resources.DeptDestinationTag;

            OptimizeGridOptions = true;
            SetRemainingProperties();
        }

    }
}
