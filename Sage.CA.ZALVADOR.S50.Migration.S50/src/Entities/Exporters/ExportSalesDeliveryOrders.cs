/*
 * Exports sales delivery orders under the "SalesDeliveryOrders" section through the
 * ExportInvoiceBase template. The getters load delivery order headers and their line items via
 * GetEntities. The base attaches each header's line items and tax rows by record id and then calls
 * MapEntities, which casts back to S50DeliveryOrder and maps each one to a SalesDeliveryOrder XML
 * object. With PrepaymentTrans null, no prepayment line is ever attached.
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
    /// Export SalesDeliveryOrders
    /// </summary>
    internal class ExportSalesDeliveryOrders : ExportInvoiceBase
    {
        public ExportSalesDeliveryOrders(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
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
                return "SalesDeliveryOrders";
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
                IEnumerable<S50DeliveryOrder> s50DeliveryOrder = null;
                // The ref parameter receives the loaded headers, and each property read triggers a
                // new load.
                this.GetEntities(ref s50DeliveryOrder);
                return s50DeliveryOrder;
            }
        }

        protected override IEnumerable<S50InvoiceLineItem> InvoiceLineItems
        {
            get
            {
                IEnumerable<S50DeliveryOrderLineItem> s50DeliveryOrderItems = null;
                // Delivery order items are returned as the base line item type so the shared
                // joining code can use them.
                this.GetEntities(ref s50DeliveryOrderItems);
                return s50DeliveryOrderItems;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans
        {
            // Null makes the base skip the prepayment lookup for delivery orders.
            get { return null; }
        }

        protected override int MapEntities(IEnumerable<S50InvoiceBase> invoices)
        {
            // The Cast succeeds because the headers all come from Invoices as S50DeliveryOrder.
            var s50DeliveryOrders = invoices.Cast<S50DeliveryOrder>();
            return this.MapEntitiesToXml<S50DeliveryOrder, SalesDeliveryOrder>(ref s50DeliveryOrders);
        }
    }
}
