/*
 * Shared export flow for receipts and payments. ExportEntities first nets each positive DISCOUNT
 * line against the negative DISCOUNT lines with the same TransId, changing amounts and removing
 * lines from one shared list. It then attaches the remaining lines to each header by ChqId and
 * marks a header as cash-basis when any of its lines has a nonzero IsCashBasisJEId. Each header's
 * SortId is set to its smallest line TransDtId, and the headers are handed to the subclass's
 * MapEntities in SortId order.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
    using Sage.UK.ZALVADOR.S50.Migration.Common;

    public abstract class ExportReceiptPaymentBase : S50ExporterBase
    {
        public ExportReceiptPaymentBase(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }

        protected abstract IEnumerable<S50ReceiptPaymentBase> ReceiptPayments { get; }

        protected abstract IEnumerable<S50ReceiptPaymentLineItemBase> ReceiptPaymentLineItems { get; }

        protected override int ExportEntities()
        {
            var s50ReceiptPayments = ReceiptPayments;
            // ToList gives a mutable list, so Remove and amount changes below are seen by the
            // later per-header line matching.
            var s50ReceiptPaymentLineItems = ReceiptPaymentLineItems?.ToList();
            // Positive DISCOUNT lines act as cancellations. Copying them to a separate list lets
            // the loop remove entries from the shared list without breaking its own enumeration.
            var s50CancelDiscountEntries = s50ReceiptPaymentLineItems.Where(x => x.DetailTranTypeEnum == S50TranType.DISCOUNT.ToString() && x.Amount > decimal.Zero).ToList();
            var recepitPaymentList = new List<S50ReceiptPaymentBase>();
            foreach (var cancelDiscountEntry in s50CancelDiscountEntries)
            {
                // retrieve the list of negative discount entries pervious to the current discount entry.
                var discountEntries = s50ReceiptPaymentLineItems.Where(lineItem =>
                {
                    if (lineItem != null && lineItem.TransId == cancelDiscountEntry.TransId)
                    {
                        if (lineItem.DetailTranTypeEnum == S50TranType.DISCOUNT.ToString())
                        {
                            return lineItem.Amount < decimal.Zero;
                        }
                    }

                    return false;
                })
                .ToList();

                // Worked example: a cancel line of +30 with negatives -10 and then -50. For -10,
                // |-10| ≤ 30, so the remainder becomes 20, the -10 line is removed and the cancel
                // line is set to 20. For -50, |-50| > 20, so it becomes -30, the remainder becomes
                // 0 and the cancel line is removed.
                decimal totalRemainingAmount = cancelDiscountEntry.Amount;

                foreach (S50ReceiptPaymentLineItemBase discountEntry in discountEntries)
                {
                    if (discountEntry != cancelDiscountEntry)
                    {
                        // Once the cancel amount is fully used up, later negative lines are left
                        // untouched.
                        if (totalRemainingAmount <= decimal.Zero)
                        {
                            break;
                        }

                        // When the magnitudes are equal the else branch runs, so both lines end up
                        // removed.
                        if (System.Math.Abs(discountEntry.Amount) > System.Math.Abs(totalRemainingAmount))
                        {
                            discountEntry.Amount += totalRemainingAmount;
                            totalRemainingAmount = decimal.Zero;
                        }
                        else
                        {
                            totalRemainingAmount += discountEntry.Amount;
                            s50ReceiptPaymentLineItems.Remove(discountEntry);
                        }

                        // The cancel entry is dropped only once it is fully offset. If it is only
                        // partly offset, it stays with the remaining positive amount.
                        if (totalRemainingAmount <= decimal.Zero)
                        {
                            s50ReceiptPaymentLineItems.Remove(cancelDiscountEntry);
                        }
                        else
                        {
                            cancelDiscountEntry.Amount = totalRemainingAmount;
                        }
                    }
                }
            }

            foreach (S50ReceiptPaymentBase receiptPayment in s50ReceiptPayments)
            {
                // Attach the associated Receipt/Payment Line Items
                // This is done to allow the records to be sorted, but still have the appropriate line items
                var lineItems = s50ReceiptPaymentLineItems.Where(lineItem => lineItem != null && lineItem.ChqId == receiptPayment.ChqId).ToList();
                receiptPayment.LineItems = lineItems;

                // The flag is only ever set to true here, never cleared.
                var isCashBasisAccounting = lineItems?.Any(x => x.IsCashBasisJEId != decimal.Zero) == true;

                if (isCashBasisAccounting)
                {
                    receiptPayment.IsCashBasisAccounting = isCashBasisAccounting;
                }
                // A header without lines keeps its existing SortId.
                if (receiptPayment.LineItems.Count > 0)
                {
                    receiptPayment.SortId = lineItems.Min(x => x.TransDtId);
                }
                recepitPaymentList.Add(receiptPayment);
            }

            // OrderBy is a stable sort, so headers with equal SortId keep their load order.
            return MapEntities(recepitPaymentList.OrderBy(x => x.SortId));
        }

        protected abstract int MapEntities(IEnumerable<S50ReceiptPaymentBase> s50RecieptPayments);
    }
}
