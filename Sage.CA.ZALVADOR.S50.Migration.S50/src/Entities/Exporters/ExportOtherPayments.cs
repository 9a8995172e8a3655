/*
 * Exports other payments after loading payments, their line items, tax totals and tax detail
 * lines. Each payment gets the lines and tax records that carry its id, and the payments then go
 * to MapEntitiesToXml, which returns the exported count. The no-data results of the four loads are
 * not checked.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportOtherPayments : S50ExporterBase
    {
        public ExportOtherPayments(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping) { }
        public override string SectionName { get { return "OtherPayments"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        protected override int ExportEntities()
        {
            // Retrieves all relevant pervasive data and links it into the payments.
            IEnumerable<S50OtherPayment> paymentEntries = null;
            GetEntities(ref paymentEntries);
            IEnumerable<S50OtherPaymentLineItem> lineEntries = null;
            GetEntities(ref lineEntries);
            IEnumerable<S50TaxTotalInfo> taxTotals = null;
            GetEntities(ref taxTotals);
            IEnumerable<S50TaxDetailLineInfo> taxDetails = null;
            GetEntities(ref taxDetails);

            foreach (var payment in paymentEntries)
            {
                // Line items are matched on lITRecId and both tax sets on ITRecId, with null
                // entries skipped. AddTaxLookupInfo receives the details first, then the totals,
                // and a payment without matches gets empty lists.
                var lineItems = lineEntries.Where(lineItem => lineItem != null && lineItem.lITRecId == payment.Id).ToList();
                var localTaxTotals = taxTotals.Where(entry => entry != null && entry.ITRecId == payment.Id).ToList();
                var localTaxDetail = taxDetails.Where(entry => entry != null && entry.ITRecId == payment.Id).ToList();

                payment.LineItems = lineItems;
                payment.AddTaxLookupInfo(localTaxDetail, localTaxTotals);
            }

            return MapEntitiesToXml<S50OtherPayment, OtherPayment>(ref paymentEntries);
        }
    }
}
