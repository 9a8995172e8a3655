/*
 * Read-only metadata describing one mapper: its type and heading format, its name and no-item
 * text, uniqueness and display flags, plus source and destination labels and help, error and
 * confirmation texts.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IMapperMetadata
        {
        MapperType Type { get; }
        MapperHeadingOptions HeaderFormat { get; }
        string Name { get; }
        string NoItemText { get; }
        bool MappingUnique { get; }
        bool AnswersUnique { get; }
        bool OptimizeGridOptions { get; }
        bool IncludeInReports { get; }

        /// <summary>
        /// The source and destination groups are parallel triples: a tag, a heading and a header
        /// tag.
        /// </summary>
        string SourceTag { get; }
        string SourceHeading { get; }
        string SourceHeaderTag { get; }

        string DestinationTag { get; }
        string DestinationHeading { get; }
        string DestinationHeaderTag { get; }

        string MappingHelpText { get; }
        string MappingErrorText { get; }

        string MappingConfirmText { get; }
        }
    }
