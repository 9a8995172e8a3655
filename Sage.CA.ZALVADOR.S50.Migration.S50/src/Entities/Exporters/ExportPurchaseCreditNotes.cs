/*
 * Supplies ExportInvoiceBase with purchase credit notes and their line items, and with no
 * prepayment rows. The credit notes and line items are loaded afresh on every property read. The
 * invoices come back through MapEntities, which casts them to credit notes before XML mapping and
 * returns the mapped count.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportPurchaseCreditNotes : ExportInvoiceBase
    {
        public ExportPurchaseCreditNotes(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping) { }
        public override string SectionName { get { return "PurchaseCreditNotes"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            get
            {
                IEnumerable<S50PurchaseCreditNote> invoices = null;
                GetEntities(ref invoices);
                return invoices;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50PurchaseCreditNoteLineItem> invoices = null;
                GetEntities(ref invoices);
                return invoices;
            }
        }

        /// <summary>
        /// The result is always null, because no prepayment query is run for credit notes.
        /// </summary>
        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                // No pre-payments exist for Purchase Credit Notes.
                return null;
            }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast throws InvalidCastException if any element is not an S50PurchaseCreditNote, so
            // the sequence must hold only records of the kind that Invoices loads.
            IEnumerable<S50PurchaseCreditNote> creditNotes = invoices.Cast<S50PurchaseCreditNote>();
            return this.MapEntitiesToXml<S50PurchaseCreditNote, PurchaseCreditNote>(ref creditNotes);
        }
    }
}
