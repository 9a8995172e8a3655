/*
 * Provides purchase payments for ExportReceiptPaymentBase by overriding its payment source, its
 * line-item source and its mapping step. Payments are loaded without an explicit query, and line
 * items are loaded with a stored SQL query. MapEntities casts the payments back to
 * S50PurchasePayment, maps them into PurchasePayment XML objects and returns that count.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportPurchasePayment : ExportReceiptPaymentBase
    {
        #region Constructors
        public ExportPurchasePayment(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }
        #endregion

        #region Properties
        public override string SectionName
        {
            get { return "PurchasePayments"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        protected override IEnumerable<S50ReceiptPaymentBase> ReceiptPayments
        {
            // Nothing is cached: each read of this property loads the payments again, with no
            // query passed.
            get
            {
                IEnumerable<S50PurchasePayment> unpaidInvoices = null;
                GetEntities(ref unpaidInvoices);
                return unpaidInvoices;
            }
        }

        protected override IEnumerable<S50ReceiptPaymentLineItemBase> ReceiptPaymentLineItems
        {
            get
            {
                IEnumerable<S50ReceiptPaymentLineItemBase> invoiceLineItems = null;
                // Line items use the stored payments line-item query, which has no fiscal-date
                // filter attached, unlike the unpaid invoice queries.
                GetEntities(ref invoiceLineItems, GetDetailQuery());
                return invoiceLineItems;
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Map Receipt/Payment entities data into XML using entity object and write cross reference into database
        /// </summary>
        /// <param name="s50RecieptPayments"></param>
        protected override int MapEntities(IEnumerable<S50ReceiptPaymentBase> s50RecieptPayments)
        {
            // Cast throws InvalidCastException if an element is not an S50PurchasePayment, so the
            // sequence must hold only payments of that type.
            var purchasePayment = s50RecieptPayments.Cast<S50PurchasePayment>();
            return MapEntitiesToXml<S50PurchasePayment, PurchasePayment>(ref purchasePayment);
        }

      
        /// <summary>
        /// Method for getting the query from xml
        /// </summary>
        private Query GetDetailQuery()
        {
            // The SQL text is looked up by its key each time the query is built.
            Query query = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PAYMENTS_LINEITEMS"),
            };
            return query;
        }
        #endregion
    }
}
