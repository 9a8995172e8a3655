/*
 * Describes the question-and-answer mapping page, using texts from resources. It shares the
 * MigrationOptions type with MigrationOptionMapperMetadata. It turns off uniqueness for both
 * mappings and answers, so several source items may map to the same target and answers may repeat.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Properties;

namespace Sage.Migration.Convert.Common
{
    public class QuestionMapperMetaData : MapperMetadataBase
    {
        public QuestionMapperMetaData(string sourceProduct, string targetProduct)
            : base(sourceProduct, targetProduct)
        {
            Type = MapperType.MigrationOptions;
            HeaderFormat = MapperHeadingOptions.Source;

            Name = Resources.QAMappingDescription;
            SourceTag = Resources.QASourceTag;
            DestinationTag = Resources.QADestinationTag;

            MappingUnique = false;
            AnswersUnique = false;

            SetRemainingProperties();
        }
    }
}
