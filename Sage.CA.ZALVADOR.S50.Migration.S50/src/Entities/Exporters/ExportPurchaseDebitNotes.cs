/*
 * Exports purchase debit notes under the "PurchaseDebitNotes" section by filling in the
 * ExportInvoiceBase template. Its getters load the debit note headers and their line items through
 * GetEntities. The base attaches line items and tax rows to each header and then calls
 * MapEntities, which casts back to S50PurchaseDebitNote and writes PurchaseDebitNote XML objects.
 * No prepayment rows are supplied, so these notes never receive a prepayment line.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    /// <summary>
    /// Export PurchaseDebitNotes
    /// </summary>
    public class ExportPurchaseDebitNotes : ExportInvoiceBase
    {
        public ExportPurchaseDebitNotes(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "PurchaseDebitNotes";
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
                // Every read runs a fresh GetEntities load. The base reads this once per export.
                IEnumerable<S50PurchaseDebitNote> s50PurchaseDebitNotes = null;
                this.GetEntities(ref s50PurchaseDebitNotes);
                return s50PurchaseDebitNotes;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                // The items are loaded as debit note line items and returned as the base's line
                // item type, which the base matches to headers by lITRecId.
                IEnumerable<S50PurchaseDebitNoteLineItem> s50PDebitNoteItems = null;
                this.GetEntities(ref s50PDebitNoteItems);
                return s50PDebitNoteItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                // Returning null tells the base to skip prepayment matching for debit notes.
                return null;
            }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast succeeds because Invoices only yields S50PurchaseDebitNote objects. The mapping
            // result becomes the result of ExportEntities.
            var s50PurchaseDebitNotes = invoices.Cast<S50PurchaseDebitNote>();
            return this.MapEntitiesToXml<S50PurchaseDebitNote, PurchaseDebitNote>(ref s50PurchaseDebitNotes);
        }
    }
}
