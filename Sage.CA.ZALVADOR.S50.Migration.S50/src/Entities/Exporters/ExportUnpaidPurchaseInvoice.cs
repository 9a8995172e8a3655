/*
 * Provides unpaid purchase invoices for ExportInvoiceBase by overriding its invoice, line-item and
 * prepayment sources and its mapping step. Each source property builds a stored SQL query with two
 * fiscal-date filter entries and loads its rows every time it is read. MapEntities casts the
 * invoices back to S50PurchaseInvoice, maps them into PurchaseInvoice XML objects and returns that
 * count.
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
    public class ExportUnpaidPurchaseInvoice : ExportInvoiceBase
    {
        #region Constructors
        public ExportUnpaidPurchaseInvoice(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }
        #endregion

        #region Properties
        public override string SectionName
        {
            get { return "PurchaseInvoices"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            // Nothing is cached: each read of this property builds the query and runs it again.
            get {
                IEnumerable<S50PurchaseInvoice> unpaidInvoices = null;
                GetEntities(ref unpaidInvoices, GetUnpaidPurchaseInvoicesQuery());
                return unpaidInvoices;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50PurchaseInvoiceLineItem> invoiceLineItems = null;
                // Line items come from their own stored query and are loaded as
                // S50PurchaseInvoiceLineItem before being returned through the base line-item
                // type.
                GetEntities(ref invoiceLineItems, GetUnpaidPurchaseInvoiceLineItemsQuery());
                return invoiceLineItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                // Prepayment line items come from a separate stored query that also has two
                // fiscal-date filter entries.
                IEnumerable<S50ReceiptPaymentLineItemBase> prepayment = null;
                GetEntities(ref prepayment, GetPrepaymentQuery());
                return prepayment;
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Map Invoice entities data into XML using entity object and write cross reference into database
        /// </summary>
        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast throws if an element is not an S50PurchaseInvoice, so the sequence must hold
            // only purchase invoices.
            var unpaidPurchaseInvoices = invoices.Cast<S50PurchaseInvoice>();
            return MapEntitiesToXml<S50PurchaseInvoice, PurchaseInvoice>(ref unpaidPurchaseInvoices);
        }

        /// <summary>
        /// Method for getting the query from xml for Unpaid purchase invoice
        /// </summary>
        public Query GetUnpaidPurchaseInvoicesQuery()
        {
            // Public, unlike the line-item and prepayment builders. The SQL text is looked up by
            // key, and two separate fiscal-date filter entries are attached.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_PURCHASE_INVOICE"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }

        /// <summary>
        /// Method for getting the query from xml for Unpaid Purchase invoice line items
        /// </summary>
        private Query GetUnpaidPurchaseInvoiceLineItemsQuery()
        {
            // Built the same way as the invoice query, with its own SQL key for the line items.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_PURCHASE_INVOICE_LINEITEMS"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }

        /// <summary>
        /// Method for getting the query from xml for Unpaid Purchase invoice line items prepayment
        /// </summary>
        private Query GetPrepaymentQuery()
        {
            // Same pattern again, with the SQL key for the prepayment line items.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_PURCHASE_INVOICE_PREPAY_LINEITEMS"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }

        #endregion
    }
}
