/*
 * Supplies the vendor (payables) side of the shared receipt and payment import in
 * ImportReceiptPaymentBase: the supplier opening-balance list, the ID builders, the transaction
 * and artefact type labels, and lookups into the business's purchase invoices and credit notes.
 * Two methods do real work when a payment line carries a discount. They build a one-line purchase
 * invoice or credit note for the discount amount, add it to the shared Entity business data,
 * allocate it against the matching credit note or invoice, and report each step through
 * Status.Warn.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.Migration.Wizard.Converters;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.CA.ZALVADOR.Migration.Wizard.Model;
using System;
using System.Collections.Generic;
using System.Linq;
using PurchaseCreditNote = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.PurchaseCreditNote;
using PurchaseInvoice = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.PurchaseInvoice;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers {
    public class ImportPurchasePayment : ImportReceiptPaymentBase {
        /// <summary>
        /// False selects the payables branch of the base class, as opposed to receivables.
        /// </summary>
        protected override bool IsAR {
            get { return false; }
        }

        protected override IList<ContactOpeningBalances> GetContactOpeningBalancesEntity() {
            return Entity.business.supplier_opening_balances;
        }

        protected override string GetContactId(string venCusId) {
            return GetVerifyVendorId(venCusId);
        }

        protected override string GetInvoiceId(string invoiceNo, string venCusId) {
            return ConvertHelper.GetPurchaseInvoiceId(invoiceNo, venCusId);
        }

        protected override string GetCreditNoteId(string creditNoteNo, string venCusId) {
            return ConvertHelper.GetPurchaseCreditNoteId(creditNoteNo, venCusId);
        }

        protected override string GetOpeningBalanceId(string venCusId) {
            return ConvertHelper.GetVendorOpeningBalanceId(venCusId);
        }

        protected override string GetContactPaymentId(ReceiptPaymentBase data) {
            // The key joins the payment number and header cheque id with a dot, so number "105"
            // with cheque "3" gives "105.3". GetContactRefundId below builds the same key and
            // passes it to a different helper.
            return ConvertHelper.GetPurchasePaymentId(data.ReceiptPaymentNo + "." + data.HeaderChqId, data.VendorCustomerId.ToString());
        }

        protected override string GetContactRefundId(ReceiptPaymentBase data) {
            return ConvertHelper.GetPurchasePaymentRefundId(data.ReceiptPaymentNo + "." + data.HeaderChqId, data.VendorCustomerId.ToString());
        }

        protected override string GetContactPaymentTransactionType() {
            return "VENDOR_PAYMENT";
        }

        protected override string GetContactRefundTransactionType() {
            return "VENDOR_REFUND";
        }

        protected override string GetContactAllocationTransactionType() {
            return "VENDOR_ALLOCATION";
        }

        protected override string GetOpeningBalanceArtefactType() {
            return "SUPPLIER_OPENING_BALANCE";
        }

        protected override string GetInvoiceArtefactType() {
            return "PURCHASE_INVOICE";
        }

        protected override string GetCreditNoteArtefactType() {
            return "PURCHASE_CREDIT_NOTE";
        }

        protected override bool? HasInvoiceCreditNote(bool isCreditNote, String headerId)
        {
            // The result is null when the list itself is null and false when the list exists but
            // has no match, so callers can tell missing data from a missing document.
            if (!isCreditNote) return Entity.business.purchase_invoices?.Any(x => x.id == headerId);
            return Entity.business.purchase_credit_notes?.Any(x => x.id == headerId);
        }

        protected override decimal? GetInvoiceTotalAmount(string id) {
            // SingleOrDefault returns null when no invoice matches and throws if two invoices
            // share the id.
            return Entity.business.purchase_invoices.SingleOrDefault(x => x.id == id)?.total_amount;
        }
        
        protected override decimal? GetCreditNoteTotalAmount(string id) {
            return Entity.business.purchase_credit_notes.SingleOrDefault(x => x.id == id)?.total_amount;
        }

        protected override void CreateInvoiceForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine)
        {
            const int quantity = 1;
            // The new number is the current count plus one, so four existing invoices give 5 and
            // the id is built from "5_D". A null business or a null list falls through to 1.
            var maxId = (Entity.business?.purchase_invoices?.Count + 1) ?? 1;
            // The invoice carries the negated discount amount, so a 25.00 discount gives a total
            // of -25.00. Both its date and due date are the payment date.
            PurchaseInvoice newInvoice = new PurchaseInvoice
            {
                id = ConvertHelper.GetPurchaseInvoiceId(maxId + "_D", data.VendorCustomerId.ToString()),
                vendor_reference = discountLine.InvoiceNo,
                reference = GetJournalNumLabelAsPrefix(data.JournalId) + discountLine.InvoiceNo,
                date = GetDate(data.Date),
                total_amount = -discountLine.ReceiptPaymentAmount,
                contact_id = GetVerifyVendorId(data.VendorCustomerId.ToString()),
                due_date = GetDate(data.Date),
            };

            // There is a single line with quantity 1, so the unit price equals the line total. The
            // line carries no tax and posts to the vendor payment discount account from business
            // settings.
            var invoiceDiscount = new PurchaseArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(newInvoice.id, "1"),
                description = ResourceUtil.GetString("Invoice_Desc_Refund_Discount"),
                total_amount = -discountLine.ReceiptPaymentAmount,
                quantity = quantity,
                tax_amount = 0,
                unit_price = -discountLine.ReceiptPaymentAmount,
                tax_rate_id = "NO_TAX",
                ledger_account_id = Entity.business.business_settings.vendor_payment_discount_ledger_account_id
            };
            newInvoice.invoice_lines = new List<PurchaseArtefactLine> { invoiceDiscount };
            // The list is created on demand so that Add succeeds when no purchase invoices were
            // imported.
            if (Entity.business.purchase_invoices == null) {
                Entity.business.purchase_invoices = new List<PurchaseInvoice>();
            }
            Validate(newInvoice, newInvoice.id);
            Entity.business.purchase_invoices.Add(newInvoice);

            // The discount line's InvoiceNo is used here to build a credit note id, so the
            // negative invoice is paired with an existing credit note of that number.
            var creditNoteForDiscount = Entity.business?.purchase_credit_notes?
                .FirstOrDefault(x => x.id == ConvertHelper.GetPurchaseCreditNoteId(discountLine.InvoiceNo, data.VendorCustomerId.ToString()));

            // When no credit note matches, the invoice stays added but is left unallocated, and
            // only the warning records it.
            if (creditNoteForDiscount == null) {
                Status.Warn(StatusArea.Import, string.Format(ResourceUtil.GetString("Message_Cannot_Find_CreditNote"), discountLine.InvoiceNo));
                return;
            }
            // The allocation amount is the invoice's negative total, such as -25.00 in the example
            // above.
            var contactAllocation = CreateContactAllocationInvoiceCreditNote(
                newInvoice.contact_id,
                newInvoice.date,
                newInvoice.id,
                creditNoteForDiscount.id,
                newInvoice.total_amount.Value);
            Validate(contactAllocation, contactAllocation.id);
            ConvertHelper.AddContactAllocation(Entity, contactAllocation);
            Status.Warn(StatusArea.Import, string.Format(ResourceUtil.GetString("Message_NewAdjustmentInvoiceCreated"), newInvoice.reference), 1090);
        }

        protected override void CreateCreditNoteForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine)
        {
            const int quantity = 1;
            // The new number uses the same count-plus-one scheme as the invoice path, with an
            // "_HD" suffix. For example, two existing credit notes give "3_HD".
            var maxId = (Entity.business?.purchase_credit_notes?.Count + 1) ?? 1;
            // Unlike the invoice path, the total is the positive discount amount and no due date
            // is set.
            var newCreditNote = new PurchaseCreditNote
            {
                id = ConvertHelper.GetPurchaseCreditNoteId(maxId + "_HD", data.VendorCustomerId.ToString()),
                reference = GetJournalNumLabelAsPrefix(data.JournalId) + discountLine.InvoiceNo,
                date = GetDate(data.Date),
                total_amount = discountLine.ReceiptPaymentAmount,
                contact_id = GetVerifyVendorId(data.VendorCustomerId.ToString())
            };
            // This line uses the "ZERO" tax rate rather than "NO_TAX" and posts to the purchase
            // discount account.
            var creditNoteDiscount = new PurchaseArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(newCreditNote.id, "1"),
                description = ResourceUtil.GetString("Invoice_Desc_Discount"),
                total_amount = discountLine.ReceiptPaymentAmount,
                quantity = quantity,
                tax_amount = 0,
                unit_price = discountLine.ReceiptPaymentAmount,
                tax_rate_id = "ZERO",
                ledger_account_id = Entity.business.business_settings.purchase_discount_ledger_account_id
            };

            newCreditNote.credit_note_lines = new List<PurchaseArtefactLine> { creditNoteDiscount };
            Validate(newCreditNote, newCreditNote.id);
            // The credit note is stored and reported before the invoice lookup, so it remains even
            // when no invoice matches.
            ConvertHelper.AddPurchaseCreditNote(Entity, newCreditNote);
            Status.Warn(StatusArea.Import, string.Format(ResourceUtil.GetString("Message_NewCreditNoteCreatedForInvoice"), newCreditNote.reference, discountLine.InvoiceNo), 1090);

            // The invoice id comes from the GetInvoiceId override and the same vendor id. A
            // missing invoice ends the method without any warning, and two invoices with that id
            // make SingleOrDefault throw.
            var invoiceId = GetInvoiceId(discountLine.InvoiceNo, data.VendorCustomerId.ToString());
            var invoice = Entity.business.purchase_invoices?.SingleOrDefault(x => x.id == invoiceId);
            if (invoice == null) return;
            var contactAllocation = CreateContactAllocationInvoiceCreditNote(
                newCreditNote.contact_id,
                newCreditNote.date,
                invoiceId,
                newCreditNote.id,
                newCreditNote.total_amount.Value);
            ConvertHelper.AddContactAllocation(Entity, contactAllocation);
            // The credit note's full total is recorded against the invoice through the base
            // class's allocated-amount tracking.
            AddInvoiceCreditNoteAllocatedAmount(invoice.id, newCreditNote.total_amount.Value);
        }

    }
}
