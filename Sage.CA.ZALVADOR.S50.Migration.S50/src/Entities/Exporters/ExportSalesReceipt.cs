/*
 * Exports sales receipts under the "SalesReceipts" section through the ExportReceiptPaymentBase
 * flow. Headers are loaded with the default GetEntities, while line items are loaded with a named
 * SQL query fetched by Utility.GetQueryStr. The base then nets discount lines, attaches lines to
 * headers by ChqId and orders the headers by SortId before calling MapEntities. MapEntities casts
 * back to S50SalesReceipt and maps each receipt to a SalesReceipt XML object.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportSalesReceipt : ExportReceiptPaymentBase
    {
        public ExportSalesReceipt(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping)
        {
        }

        public override string SectionName
        {
            get
            {
                return "SalesReceipts";
            }
        }

        public override StatusArea StatusArea
        {
            get
            {
                return StatusArea.CreatePriceList;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentBase> ReceiptPayments
        {
            get
            {
                IEnumerable<S50SalesReceipt> s50Receipts = null;
                // The headers are loaded with no custom query.
                this.GetEntities(ref s50Receipts);
                return s50Receipts;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> ReceiptPaymentLineItems
        {
            get
            {
                // The lines are loaded directly as the base line type, because the base only uses
                // shared members such as ChqId, TransId and Amount.
                IEnumerable<S50ReceiptPaymentLineItemBase> s50PaymentLineItems = null;
                // The detail query replaces the default query for this load.
                this.GetEntities(ref s50PaymentLineItems, GetDetailQuery());
                return s50PaymentLineItems;
            }
        }

        protected override int MapEntities(IEnumerable<S50ReceiptPaymentBase> s50RecieptPayments)
        {
            // The Cast holds because every header came from ReceiptPayments as an S50SalesReceipt.
            // The ordering applied by the base is kept.
            var s50SalesReceipts = s50RecieptPayments.Cast<S50SalesReceipt>();
            return this.MapEntitiesToXml<S50SalesReceipt, SalesReceipt>(ref s50SalesReceipts);
        }

        /// <summary>
        /// Defines the query that should be used to acquire detail lines linked to headers.
        /// </summary>
        /// <returns>Query against detail lines.</returns>
        private Query GetDetailQuery()
        {
            // A new Query is built on each call. Its SQL text is looked up by the key shown.
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_RECEIPTS_LINEITEMS")
            };
        }
    }
}
