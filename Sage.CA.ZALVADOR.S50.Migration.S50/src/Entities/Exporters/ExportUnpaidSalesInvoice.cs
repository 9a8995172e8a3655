/*
 * Provides unpaid sales invoices for ExportInvoiceBase by overriding its invoice, line-item and
 * prepayment sources and its mapping step. Each source property builds a stored SQL query with two
 * fiscal-date filter entries and loads its rows every time it is read. MapEntities casts the
 * invoices back to S50SalesInvoice, maps them into SalesInvoice XML objects and returns that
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
    public class ExportUnpaidSalesInvoice : ExportInvoiceBase
    {
        #region Constructors
        public ExportUnpaidSalesInvoice(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }
        #endregion

        #region Properties
        public override string SectionName
        {
            get { return "SalesInvoices"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            get
            {
                // Nothing is cached: each read of this property builds the query and runs it
                // again.
                IEnumerable<S50SalesInvoice> unpaidSalesInvoices = null;
                GetEntities(ref unpaidSalesInvoices, GetUnpaidSalesInvoicesQuery());
                return unpaidSalesInvoices;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                // Line items are loaded as S50SalesInvoiceLineItem from their own stored query and
                // returned through the base line-item type.
                IEnumerable<S50SalesInvoiceLineItem> invoiceLineItems = null;
                GetEntities(ref invoiceLineItems, GetUnpaidSalesInvoiceLineItemsQuery());
                return invoiceLineItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                // Prepayment line items use a separate stored query, which also has two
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
            // Cast throws if an element is not an S50SalesInvoice, so the sequence must hold only
            // sales invoices.
            var unpaidSalesInvoices = invoices.Cast<S50SalesInvoice>();
            return MapEntitiesToXml<S50SalesInvoice, SalesInvoice>(ref unpaidSalesInvoices);
        }

        /// <summary>
        /// Method for getting the query from xml for Unpaid sales invoice
        /// </summary>
        public Query GetUnpaidSalesInvoicesQuery()
        {
            // Public, unlike the line-item and prepayment builders. The SQL text is looked up by
            // key, and two separate fiscal-date filter entries are attached.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_SALES_INVOICE"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }

        /// <summary>
        /// Method for getting the query from xml for Receivable invoice line items
        /// </summary>
        private Query GetUnpaidSalesInvoiceLineItemsQuery()
        {
            // Built the same way as the invoice query, with its own SQL key for the line items.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_SALES_INVOICE_LINEITEMS"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }

        /// <summary>
        /// Method for getting the query from xml for Unpaid sales invoice line items prepayment
        /// </summary>
        private Query GetPrepaymentQuery()
        {
            // Same pattern again, with the SQL key for the prepayment line items.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_SALES_INVOICE_PREPAY_LINEITEMS"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter(), Utility.GetFiscalDateFilter() }
            };
            return query;
        }
        #endregion
    }
}
