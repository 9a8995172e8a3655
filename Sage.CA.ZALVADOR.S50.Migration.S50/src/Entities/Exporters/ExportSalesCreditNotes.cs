/*
 * Provides sales credit notes for ExportInvoiceBase by overriding its header, line-item and
 * prepayment sources and its mapping step. Credit notes and their line items are loaded with no
 * explicit query, and no prepayment rows are supplied. MapEntities casts the records back to
 * S50SalesCreditNote and writes them as SalesCreditNote XML objects, returning that count.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportSalesCreditNotes : ExportInvoiceBase
    {
        #region Constructors
        public ExportSalesCreditNotes(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }
        #endregion

        #region Properties
        public override string SectionName
        {
            get { return "SalesCreditNotes"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            // Each read loads the records again. Unlike the unpaid invoice exporters, no query
            // with fiscal-date filters is passed.
            get
            {
                IEnumerable<S50SalesCreditNote> unpaidSalesCreditNote = null;
                GetEntities(ref unpaidSalesCreditNote);
                return unpaidSalesCreditNote;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50SalesCreditNoteLineItem> invoiceLineItems = null;
                // Line items are loaded the same way, by type alone, with no query passed.
                GetEntities(ref invoiceLineItems);
                return invoiceLineItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                // Returns null, so no prepayment rows are supplied for credit notes.
                return null;
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Map Invoice entities data into XML using entity object and write cross reference into database
        /// </summary>
        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast throws if any element is not an S50SalesCreditNote, so the sequence must hold
            // only credit notes.
            var unpaidSalesCreditNotes = invoices.Cast<S50SalesCreditNote>();
            return MapEntitiesToXml<S50SalesCreditNote, SalesCreditNote>(ref unpaidSalesCreditNotes);
        }        
        #endregion
    }
}
