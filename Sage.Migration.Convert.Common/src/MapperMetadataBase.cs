/*
 * Holds the display settings and texts for one mapping page. The constructor sets defaults: unique
 * mappings and answers, grid optimisation off, and inclusion in reports. Subclasses set Type, the
 * heading option, Name and the tags, and then call SetRemainingProperties, which derives the
 * headings, help and error texts from those values and the two product names.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Properties;

namespace Sage.Migration.Convert.Common
{
    public class MapperMetadataBase : IMapperMetadata
    {
        private string SourceProduct { get; set; }
        private string TargetProduct { get; set; } //e.g Xero

        public MapperMetadataBase(string sourceProduct, string targetProduct)
        {
            SourceProduct = sourceProduct;
            TargetProduct = targetProduct;
            MappingUnique = true;
            AnswersUnique = true;
            OptimizeGridOptions = false;
            IncludeInReports = true;
        }

        protected void SetRemainingProperties()
        {
            // PluralName is formatted first because SourceHeading and MappingHelpText use it. If
            // it came out as "Departments" with a source product "Src", SourceHeading would be
            // "Src Departments".
            PluralName = string.Format(Resources.PluralS, Name);

            NoItemText = string.Format(Resources.NoItemText, Name);

            SourceHeading = string.Format("{0} {1}", SourceProduct, PluralName);
            SourceHeaderTag = string.Format(Resources.SourceHeaderTag, SourceTag);

            DestinationHeading = string.Format(Resources.DestinationHeading, TargetProduct, Name);
            DestinationHeaderTag = string.Format(Resources.DestinationHeaderTag, DestinationTag);

            MappingHelpText = string.Format(Resources.MappingHelpText, SourceProduct, PluralName, TargetProduct);

            MappingErrorText = string.Format(Resources.MappingErrorText, Name);
            MappingConfirmText = Resources.MappingConfirmText;
        }

        /// <summary>
        /// The setters are protected, so only subclasses change these values after construction.
        /// </summary>
        public MapperType Type { get; protected set; }

        public MapperHeadingOptions HeaderFormat { get; protected set; }

        public string Name { get; protected set; }
        
        /// <summary>
        /// Kept private; it only feeds the derived texts.
        /// </summary>
        private string PluralName { get; set; }

        public string NoItemText { get; protected set; }

        public bool MappingUnique { get; protected set; }

        public bool AnswersUnique { get; protected set; }

        public bool OptimizeGridOptions { get; protected set; }

        public bool IncludeInReports { get; protected set; }

        public string SourceTag { get; protected set; }

        public string SourceHeading { get; protected set; }

        public string SourceHeaderTag { get; protected set; }

        public string DestinationTag { get; protected set; }

        public string DestinationHeading { get; protected set; }

        public string DestinationHeaderTag { get; protected set; }

        public string MappingHelpText { get; protected set; }

        public string MappingErrorText { get; protected set; }

        public string MappingConfirmText { get; protected set; }
    }
}
