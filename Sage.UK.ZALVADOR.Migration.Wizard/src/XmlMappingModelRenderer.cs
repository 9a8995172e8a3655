/*
 * Renders the mappers as an XmlDocument by building the whole document as one string and then
 * parsing it. Render adds the header, folds each mapper through MappingResultBody, which appends
 * one MappingType element, then adds the footer and loads the result. Every text value is passed
 * through SanitizeXml before being placed in an attribute or element, so the string can be parsed.
 * Numbers are formatted with the invariant culture, which MappingResultBody sets before calling
 * the element helpers.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class XmlMappingModelRenderer
    {
        public List<IGenericMapper> Mappers { get; set; }
        private CultureInfo Culture { get; set; }

        /// <summary>
        /// Leaves Mappers null; AddMapper or AddMappers must run before Render, otherwise Aggregate
        /// throws on the null source.
        /// </summary>
        public XmlMappingModelRenderer()
        {
        }

        public XmlMappingModelRenderer(IEnumerable<IGenericMapper> mappers)
        {
            // A null sequence leaves Mappers null rather than empty.
            if (mappers != null) Mappers = mappers.ToList();
        }

        public void AddMapper(IGenericMapper mapper)
        {
            if (Mappers == null) Mappers = new List<IGenericMapper>();
            Mappers.Add(mapper);
        }

        public void AddMappers(IEnumerable<IGenericMapper> mappers)
        {
            if (Mappers == null) Mappers = new List<IGenericMapper>();
            Mappers.AddRange(mappers);
        }

        public XmlDocument Render()
        {
            var xmlString = MappingResultHeader();
            // Each mapper's XML is appended to the text built so far, in list order, so mappers
            // appear in the document in the order they were added.
            xmlString = Mappers.Aggregate(xmlString, MappingResultBody);
            xmlString = MappingResultFooter(xmlString);
            return CreateXmlDocument(xmlString);
        }

        private string MappingResultBody(string xmlHeader, IGenericMapper mapper)
        {
            // Set here because the element helpers below format with Culture; they must run after
            // this assignment.
            Culture = CultureInfo.InvariantCulture;
            var sb = new StringBuilder(xmlHeader);
            sb.Append(OpenMappingTypeElement(mapper));
            sb.Append(SourceHeaderElement(mapper));
            sb.Append(SourceDataElement(mapper));
            sb.Append(DestinationHeaderElement(mapper));
            sb.Append(DestinationDataElement(mapper));
            sb.Append(CloseMappingTypeElement());
            return sb.ToString();
        }

        private string OpenMappingTypeElement(IGenericMapper mapper)
        {
            return string.Format(Culture, "<MappingType Type='{0}' Description='{1}' MappingUnique='{2}'>", SanitizeXml(mapper.Type.ToString()), SanitizeXml(mapper.Name), mapper.MappingUnique);
        }

        private string CloseMappingTypeElement()
        {
            return "</MappingType>";
        }

        private string SourceHeaderElement(IGenericMapper mapper)
        {
            return string.Format(Culture, "<SourceHeader>{0} {1}</SourceHeader>", SanitizeXml(SageMigration.SourceProductName), SanitizeXml(mapper.Name));
        }

        private string SourceDataElement(IGenericMapper mapper)
        {
            // Ids start at 0 for each mapper. SourceDataElement and DestinationDataElement walk
            // mapper.Mappings the same way, so the nth source item and the nth destination item
            // share Id n.
            var sb = new StringBuilder("<SourceData>");
            var count = 0;
            foreach (var map in mapper.Mappings)
            {
                IIndexItem source = map.Key;
                sb.Append(string.Format(Culture, "<SourceDataItem Id='{0}' Key = '{1}'  Description='{2}'/>", count++, SanitizeXml(source.Key), SanitizeXml(source.Description)));
            }
            sb.Append("</SourceData>");
            return sb.ToString();
        }

        private string DestinationHeaderElement(IGenericMapper mapper)
        {
            return string.Format(Culture, "<DestinationHeader>{0} {1}</DestinationHeader>", SanitizeXml(mapper.Type.ToString()), SanitizeXml("Sage"));
        }

        private string DestinationDataElement(IGenericMapper mapper)
        {
            var sb = new StringBuilder("<DestinationOptions>");
            var count = 0;
            foreach (var map in mapper.Mappings)
            {
                // The destination item keeps the source key, so each option can be matched back to
                // its source by Key as well as by Id.
                IIndexItem source = map.Key;
                IIndexItem destination = map.Value;

                sb.Append(string.Format(Culture, "<DestinationOptionItem Id='{0}' Key = '{1}' MappedValue ='{2}' Description='{3}'/>", count++, SanitizeXml(source.Key), SanitizeXml(destination.Key), SanitizeXml(destination.Description)));
            }
            sb.Append("</DestinationOptions>");
            return sb.ToString();
        }

        private string SanitizeXml(string value)
        {
            // Applies EscapeXML first, then StripIllegalXml, then FixDBLibDiacritics.
            return StringExtensions.FixDBLibDiacritics(StringExtensions.StripIllegalXml(StringExtensions.EscapeXML(value)));
        }

        private string MappingResultHeader()
        {
            return @"<?xml version='1.0' encoding='utf-8'?><Mappings><MappingTypes>";
        }

        private string MappingResultFooter(string xml)
        {
            return xml + "</MappingTypes></Mappings>";
        }

        private XmlDocument CreateXmlDocument(string xml)
        {
            var doc = new XmlDocument();
            // LoadXml throws XmlException if the built string is not well-formed XML.
            doc.LoadXml(xml);
            return doc;
        }
    }
}
