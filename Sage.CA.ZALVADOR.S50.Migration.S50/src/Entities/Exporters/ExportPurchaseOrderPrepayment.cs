namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    /// <summary>
    /// Reads every purchase order prepayment record and maps it directly to XML, with no joining of
    /// related rows.
    /// </summary>
    public class ExportPurchaseOrderPrepayment : S50ExporterBase
    {
        public ExportPurchaseOrderPrepayment(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "PurchaseOrderPrepayments";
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
            return this.GetEntitiesAndMap<S50PurchaseOrderPrepayment, PurchaseOrderPrepayment>();
        }
    }
}
