using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;


namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    /// <summary>
    /// Represents an exporter object for sales invoices. This inherits from <see cref="ExportInvoiceBase"/>.
    /// </summary>
    public class ExportSalesInvoice : ExportInvoiceBase
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ExportSalesInvoice"/> class.
        /// </summary>
        /// <param name="writer">Export writer object.</param>
        /// <param name="docMapping">Mapping Document containing the data conversion rules.</param>
        public ExportSalesInvoice(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping) { }

        /// <summary>
        /// Gets the name of the section in exported file
        /// </summary>
        public override string SectionName
        {
            // The writer opens and closes the export section under this name, so it must stay the
            // same for both calls and match what the importer expects.
            get { return "SalesInvoices"; }
        }

        /// <summary>
        /// Gets the status bar that is dedicated to this instance of export.
        /// </summary>
        public override StatusArea StatusArea
        {
            get { return StatusArea.SalesInvoice; }
        }

        /// <summary>
        /// Gets the list of invoices to be exported
        /// </summary>
        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            get
            {
                IEnumerable<S50SalesInvoice> invoices = null;
                // The scanner fills the list through the ref argument; the sales invoice record's
                // own default query, with its fiscal date filter, is used because no query is
                // passed.
                GetEntities(ref invoices);
                return invoices;
            }
        }

        /// <summary>
        /// Gets the list of the invoices' line items to be exported
        /// </summary>
        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50SalesInvoiceLineItem> invoiceLineItems = null;
                // No query is passed, so the line item record's default query and fiscal date
                // filter decide which lines are read.
                GetEntities(ref invoiceLineItems);
                return invoiceLineItems;
            }
        }

        /// <summary>
        /// Gets the list of pre-payment transactions to be exported
        /// </summary>
        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                IEnumerable<S50ReceiptPaymentLineItemBase> prepaymentTrans = null;
                // An explicit query is passed here, so the prepayment rows come from this sales
                // invoice query rather than from the record type's default query.
                GetEntities(ref prepaymentTrans, GetPrepaymentQuery());
                return prepaymentTrans;
            }
        }

        /// <summary>
        /// Maps each invoice in the collection to its XML equivalent
        /// </summary>
        /// <param name="invoices">
        /// Collection of invoice objects that need to be mapped.
        /// </param>
        /// <returns>The number of invoices mapped.</returns>
        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast throws if any item is not an S50SalesInvoice, so the base class must only hand
            // over the collection built by Invoices.
            IEnumerable<S50SalesInvoice> salesInvoices = invoices.Cast<S50SalesInvoice>();
            return MapEntitiesToXml<S50SalesInvoice, SalesInvoice>(ref salesInvoices);
        }

        /// <summary>
        /// Gets the query object to retrieve Prepayment transactions for 
        /// the Sales Invoice
        /// </summary>
        /// <returns>Query object to retrive prepayment transactions.</returns>
        private Query GetPrepaymentQuery()
        {
            // No filter is set, so this query is not limited to the fiscal date range the invoice
            // and line item queries use.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_INVOICE_PREPAY_LINEITEMS")
            };
        }
    }
}
