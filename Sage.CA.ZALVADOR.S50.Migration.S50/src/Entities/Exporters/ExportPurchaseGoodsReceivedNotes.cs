/*
 * Exports goods received notes under the "PurchaseGoodsReceivedNotes" section through the
 * ExportInvoiceBase template. The two getters load the note headers and their line items with
 * GetEntities. The base links line items and tax rows to each header by record id and then calls
 * MapEntities, which casts back to S50GoodsReceivedNote and maps each note to a
 * PurchaseGoodsReceivedNote XML object. Because PrepaymentTrans is null, prepayment matching never
 * runs for these notes.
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
    /// Export PurchaseGoodsReceivedNotes
    /// </summary>
    public class ExportPurchaseGoodsReceivedNotes : ExportInvoiceBase
    {
        public ExportPurchaseGoodsReceivedNotes(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "PurchaseGoodsReceivedNotes";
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
                // GetEntities fills the local through the ref parameter. A new load happens on
                // each property read.
                IEnumerable<S50GoodsReceivedNote> s50GoodsReceivedNotes = null;
                this.GetEntities(ref s50GoodsReceivedNotes);
                return s50GoodsReceivedNotes;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                // Line items are typed as goods received note items, but the base only relies on
                // their S50InvoiceLineItem members.
                IEnumerable<S50GoodsReceivedNoteLineItem> s50GoodsReceivedNoteItems = null;
                this.GetEntities(ref s50GoodsReceivedNoteItems);
                return s50GoodsReceivedNoteItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            // A null result makes the base leave PrepaymentLineItem unset on every note.
            get { return null; }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Every element came from Invoices as S50GoodsReceivedNote, so the Cast cannot meet
            // another type.
            var s50PurchaseGoodsReceivedNotes = invoices.Cast<S50GoodsReceivedNote>();
            return this.MapEntitiesToXml<S50GoodsReceivedNote, PurchaseGoodsReceivedNote>(ref s50PurchaseGoodsReceivedNotes);
        }
    }
}
