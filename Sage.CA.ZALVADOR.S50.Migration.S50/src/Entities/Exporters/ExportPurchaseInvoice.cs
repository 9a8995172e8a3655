/*
 * Supplies ExportInvoiceBase with purchase invoices, their line items and prepayment line items,
 * each loaded through GetEntities on every property read. The prepayment rows come from a named
 * query, while the other two sets use the default load for their type. MapEntities casts the
 * invoices back to purchase invoices before XML mapping and returns the mapped count.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportPurchaseInvoice : ExportInvoiceBase
    {
        public ExportPurchaseInvoice(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping) { }
        public override string SectionName { get { return "PurchaseInvoices"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        protected override IEnumerable<S50InvoiceBase> Invoices
        {
            get
            {
                IEnumerable<S50PurchaseInvoice> invoices = null;
                GetEntities(ref invoices);
                return invoices;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50PurchaseInvoiceLineItem> sInvoices = null;
                GetEntities(ref sInvoices);
                return sInvoices;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            get
            {
                IEnumerable<S50ReceiptPaymentLineItemBase> sInvoices = null;
                // Unlike the other two properties, this read passes an explicit query, which
                // GetPrepaymentQuery builds fresh with no filter.
                GetEntities(ref sInvoices, GetPrepaymentQuery());
                return sInvoices;
            }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // Cast throws InvalidCastException on any element that is not an S50PurchaseInvoice.
            IEnumerable<S50PurchaseInvoice> purchaseInvoices = invoices.Cast<S50PurchaseInvoice>();
            return this.MapEntitiesToXml<S50PurchaseInvoice, PurchaseInvoice>(ref purchaseInvoices);
        }

        private Query GetPrepaymentQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_INVOICE_PREPAY_LINEITEMS")
            };
        }
    }
}
