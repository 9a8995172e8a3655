/*
 * Loads remittances and sets HasBothEntries on each record whose HeaderId is shared with at least
 * one other record. All records, flagged or not, are then mapped to Remittance XML objects.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    /// <summary>
    /// Export Remittances
    /// </summary>
    public class ExportRemittance : S50ExporterBase
    {
        public ExportRemittance(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "Remittances";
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

        protected override int ExportEntities()
        {
            IEnumerable<S50Remittance> remittanceList = null;

            this.GetEntities(ref remittanceList);
            // Every record is compared against the whole list, so n records cost n² comparisons.
            foreach (var remittance in remittanceList)
            {
                // The match set includes the current record itself. For example, two records with
                // HeaderId 7 give a count of 2, so both are flagged, while a lone record gives 1
                // and is left unflagged.
                var matchedRecord = remittanceList.Where(x => x.HeaderId == remittance.HeaderId);
                if (matchedRecord?.Count() > 1)
                {
                    remittance.HasBothEntries = true;
                }
            }

            // The mutated records are mapped in their loaded order.
            return this.MapEntitiesToXml<S50Remittance, Remittance>(ref remittanceList);
        }
    }
}
