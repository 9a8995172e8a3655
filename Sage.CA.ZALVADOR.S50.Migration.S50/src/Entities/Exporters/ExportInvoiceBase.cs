/*
 * Shared export flow for invoice-like documents. Subclasses supply the headers, the line items and
 * optional prepayment transactions, and this class reads the tax total and tax detail rows itself
 * through GetEntities. ExportEntities joins them onto each header by record id and then passes the
 * headers back to the subclass's MapEntities. When a header has a prepayment id and prepayment
 * rows are supplied, the first matching prepayment row is also attached.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    public abstract class ExportInvoiceBase : S50ExporterBase
    {
        public ExportInvoiceBase(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }

        protected abstract IEnumerable<S50InvoiceBase> Invoices { get; }

        protected abstract IEnumerable<S50InvoiceLineItem> InvoiceLineItems { get; }

        protected abstract IEnumerable<S50ReceiptPaymentLineItemBase> PrepaymentTrans { get; }

        protected override int ExportEntities()
        {
            // Each abstract property is read once into a local. In the subclasses shown, every
            // getter call runs GetEntities again, so reading them inside the loop would repeat the
            // load for each header.
            var s50Invoices = Invoices;
            var s50LineItems = InvoiceLineItems;
            var s50PrePaymentTrans = PrepaymentTrans;
            IEnumerable<S50TaxTotalInfo> taxTotalInfos = null;
            this.GetEntities(ref taxTotalInfos);
            IEnumerable<S50TaxDetailLineInfo> s50TaxDetailLineInfos = null;
            this.GetEntities(ref s50TaxDetailLineInfos);
            foreach (var invoice in s50Invoices)
            {
                // Attach the associated Invoice Line Items
                // This is done to allow the records to be sorted, but still have the appropriate line items
                var lineItems = s50LineItems.Where(lineItem => lineItem != null && lineItem.lITRecId == invoice.Id).ToList();
                // Tax total and tax detail rows are matched to a header by ITRecId, just as line
                // items are matched by lITRecId; null entries are skipped.
                var taxTotalInfo = taxTotalInfos.Where(entry => entry != null && entry.ITRecId == invoice.Id).ToList();
                var taxDetailInfo = s50TaxDetailLineInfos.Where(entry => entry != null && entry.ITRecId == invoice.Id).ToList();
                // A PrepaymentId of 0 means there is no prepayment. Subclasses that return null
                // for PrepaymentTrans skip this lookup entirely.
                if (invoice.PrepaymentId != 0 && s50PrePaymentTrans != null)
                {
                    // The PrepaidAmount test depends only on the invoice, so when it is zero no
                    // row can match and PrepaymentLineItem is set to null. Otherwise the first row
                    // with a matching TransDtId wins.
                    var prepaymentLineItem = s50PrePaymentTrans.Where(entry => entry != null && entry.TransDtId == invoice.PrepaymentId && invoice.PrepaidAmount != decimal.Zero).FirstOrDefault();
                    invoice.PrepaymentLineItem = prepaymentLineItem;
                }

                invoice.LineItems = lineItems;
                invoice.AddTaxLookupInfo(taxDetailInfo, taxTotalInfo);
            }

            // The headers now carry their line items, tax lookups and prepayment line. The
            // subclass casts them back to its concrete type for XML mapping.
            return MapEntities(s50Invoices);
        }

        protected abstract int MapEntities(IEnumerable<S50InvoiceBase> invoices);
    }
}
