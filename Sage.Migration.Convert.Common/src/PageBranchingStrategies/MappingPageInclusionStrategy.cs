using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.Migration.Convert.Common.PageBranchingStrategies
{
    public class MappingPageInclusionStrategy : NextPageStrategyBase
    {
        /// <summary>
        /// NextPage reads indexes 0 and 1, so it relies on these two pages being the first entries
        /// in PageOptions.
        /// </summary>
        public MappingPageInclusionStrategy(string page1, string page2, IConversionPlugin converter)
            : base(converter)
        {
            PageOptions.Add(page1);
            PageOptions.Add(page2);
        }

        public override string NextPage
        {
            get
            {
                // The mapper list is read again on each call. Any stops at the first mapper that
                // is not a migration-options mapper, and an empty list leads to the second page.
                bool shouldIUseMapperPage = Converter.Mappers.Any(RelevantMapper);
                return shouldIUseMapperPage ? PageOptions[0] : PageOptions[1];
            }
        }

        private bool RelevantMapper(IGenericMapper mapper)
        {
            return mapper.Type != MapperType.MigrationOptions;
        }

    }
}
