namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    /// <summary>
    /// Export PriceList
    /// </summary>
    public class ExportPriceList : S50ExporterBase
    {
        public ExportPriceList(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
        {
        }

        /// <summary>
        /// Gets the name of the section this class represents.
        /// </summary>
        /// <value>
        /// The name of the section.
        /// </value>
        public override string SectionName
        {
            get
            {
                return "PriceLists";
            }
        }

        /// <summary>
        /// Gets the StatusArea of this exporter
        /// </summary>
        public override StatusArea StatusArea
        {
            get
            {
                return StatusArea.CreatePriceList;
            }
        }

        /// <summary>
        /// GetEntities returning PreScan.No means nothing is exported, and the count is 0.
        /// </summary>
        protected override int ExportEntities()
        {
            IEnumerable<S50PriceList> s50PriceLists = null;
            if (this.GetEntities<S50PriceList>(ref s50PriceLists) == PreScan.No)
            {
                return 0;
            }

            return this.MapEntitiesToXml<S50PriceList, PriceList>(ref s50PriceLists);
        }
    }
}
