/*
 * Exports sales debit notes under the "SalesDebitNotes" section by filling in the
 * ExportInvoiceBase template. Its getters load the debit note headers and their line items with
 * GetEntities. The base joins line items and tax rows onto each header and then calls MapEntities,
 * which casts back to S50SalesDebitNote and produces SalesDebitNote XML objects. PrepaymentTrans
 * is null, so no prepayment line is attached.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    public class ExportSalesDebitNotes : ExportInvoiceBase
    {
        public ExportSalesDebitNotes(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "SalesDebitNotes";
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

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            get
            {
                IEnumerable<S50SalesDebitNote> s50SalesDebitNotes = null;
                // Each read performs a new load, and the base reads it once per export.
                this.GetEntities(ref s50SalesDebitNotes);
                return s50SalesDebitNotes;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50SalesDebitNoteLineItem> s50SalesDebitNoteItems = null;
                // The base attaches these items to headers by matching lITRecId to the header Id.
                this.GetEntities(ref s50SalesDebitNoteItems);
                return s50SalesDebitNoteItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            // A null result stops the base from looking up prepayment rows.
            get { return null; }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // The Cast holds because every header came from Invoices as an S50SalesDebitNote. The
            // mapping result is returned as the export result.
            var s50SalesDebitNotes = invoices.Cast<S50SalesDebitNote>();
            return this.MapEntitiesToXml<S50SalesDebitNote, SalesDebitNote>(ref s50SalesDebitNotes);
        }
    }
}
