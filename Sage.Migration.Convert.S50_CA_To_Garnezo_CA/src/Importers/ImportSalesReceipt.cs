/*
 * Supplies the customer (receivables) side of a receipt and payment importer. Its overrides give
 * the base class customer ids, sales id builders, transaction and artefact type names, and lookups
 * into the converted business's sales invoices and credit notes. Two discount handlers create
 * adjustment documents for discount lines of a receipt. Each one adds a sales invoice or sales
 * credit note to Entity.business and, when it can find the matching counterpart document, records
 * an allocation between the two. Every method reads or changes the shared Entity graph, so
 * documents created here are visible to later lookups such as HasInvoiceCreditNote.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using SalesCreditNote = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.SalesCreditNote;
using SalesInvoice = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.SalesInvoice;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    public class ImportSalesReceipt : ImportReceiptPaymentBase
    {
        /// <summary>
        /// Always true, which tells the base class it is handling customer receipts rather than
        /// vendor payments.
        /// </summary>
        protected override bool IsAR
        {
            get { return true; }
        }

        protected override IList<ContactOpeningBalances> GetContactOpeningBalancesEntity()
        { 
            return Entity.business.customer_opening_balances;
        }

        protected override string GetContactId(string venCusId)
        {
            return GetVerifyCustomerId(venCusId);
        }

        protected override string GetInvoiceId(string invoiceNo, string venCusId)
        {
            return ConvertHelper.GetSalesInvoiceId(invoiceNo, venCusId);
        }

        protected override string GetCreditNoteId(string creditNoteNo, string venCusId)
        {
            return ConvertHelper.GetSalesCreditNoteId(creditNoteNo, venCusId);
        }

        protected override string GetOpeningBalanceId(string venCusId)
        {
            return ConvertHelper.GetCustomerOpeningBalanceId(venCusId);
        }

        /// <summary>
        /// The receipt number and header cheque id are joined with a dot before building the id, so
        /// receipt 12 with cheque header 3 uses "12.3". Two receipts sharing a number but with
        /// different cheque headers therefore get different ids.
        /// </summary>
        protected override string GetContactPaymentId(ReceiptPaymentBase data)
        {
            return ConvertHelper.GetSalesReceiptId(data.ReceiptPaymentNo + "." + data.HeaderChqId, data.VendorCustomerId.ToString());
        }

        /// <summary>
        /// Uses the same "number.cheque" key as receipts, but through the refund id builder, so a
        /// refund does not collide with the receipt id built from the same data.
        /// </summary>
        protected override string GetContactRefundId(ReceiptPaymentBase data)
        {
            return ConvertHelper.GetSalesReceiptRefundId(data.ReceiptPaymentNo + "." + data.HeaderChqId, data.VendorCustomerId.ToString());
        }

        protected override string GetContactPaymentTransactionType()
        {
            return "CUSTOMER_RECEIPT";
        }

        protected override string GetContactRefundTransactionType()
        {
            return "CUSTOMER_REFUND";
        }

        protected override string GetContactAllocationTransactionType()
        {
            return "CUSTOMER_ALLOCATION";
        }

        protected override string GetOpeningBalanceArtefactType()
        {
            return "CUSTOMER_OPENING_BALANCE";
        }

        protected override string GetInvoiceArtefactType()
        {
            return "SALES_INVOICE";
        }

        protected override string GetCreditNoteArtefactType()
        {
            return "SALES_CREDIT_NOTE";
        }

        /// <summary>
        /// Returns null instead of false when the relevant collection is null, so the caller can
        /// tell "no documents at all" apart from "document not found".
        /// </summary>
        protected override bool? HasInvoiceCreditNote(bool isCreditNote, string headerId)
        {
            if (!isCreditNote)
            {
                return Entity.business.sales_invoices?.Any(x => x.id == headerId);
            }
            else
            {
                return Entity.business.sales_credit_notes?.Any(x => x.id == headerId);
            }
        }

        /// <summary>
        /// SingleOrDefault returns null when no invoice matches and throws if two invoices share
        /// the id.
        /// </summary>
        protected override decimal? GetInvoiceTotalAmount(string id)
        {
            return Entity.business.sales_invoices.SingleOrDefault(x => x.id == id)?.total_amount;
        }

        protected override decimal? GetCreditNoteTotalAmount(string id)
        {
            return Entity.business.sales_credit_notes.SingleOrDefault(x => x.id == id)?.total_amount;
        }

        /// <summary>
        /// Turns a discount line into a negative sales invoice, then allocates that invoice against
        /// the credit note named by the line's InvoiceNo.
        /// </summary>
        protected override void CreateInvoiceForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine)
        {
            int lineNumber = 1;
            // The discount line's InvoiceNo is treated as a credit note number here and is
            // resolved through the credit note id builder.
            SalesCreditNote salesCreditnoteData = Entity.business?.sales_credit_notes?.FirstOrDefault(x => x.id == ConvertHelper.GetSalesCreditNoteId(discountLine.InvoiceNo, data.VendorCustomerId.ToString()));
            ArtefactMainAddress mainAddress = salesCreditnoteData?.main_address;
            // Next invoice number is the current count plus one, or 1 when the list is null; with
            // 4 invoices it is 5 and the id is built from "5_D".
            int? saleInvoiceId = (Entity.business?.sales_invoices?.Count + 1) ?? 1;

            SalesInvoice salesInvoice = new SalesInvoice()
            {
                id = ConvertHelper.GetSalesInvoiceId(saleInvoiceId + "_D", data.VendorCustomerId.ToString())
            };
            salesInvoice.invoice_number = saleInvoiceId;
            
            salesInvoice.reference = GetJournalNumLabelAsPrefix(data.JournalId) + (discountLine.InvoiceNo); 
            salesInvoice.date = GetDate(data.Date);
            // The discount amount is negated, so a discount of 10 becomes an invoice total of -10.
            // The single line below uses the same sign.
            salesInvoice.total_amount = -discountLine.ReceiptPaymentAmount;
            salesInvoice.contact_id = GetVerifyCustomerId(data.VendorCustomerId.ToString());

            salesInvoice.due_date = GetDate(data.Date);
            // Reuses the credit note's address when one was found; otherwise it builds an address
            // from the business county with country "CA".
            salesInvoice.main_address = mainAddress ?? new ArtefactMainAddress
            {
                region = Entity.business_address.county,
                country_id = "CA"
            };
            var saleInvoiceDetail = new SalesArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(salesInvoice.id, "1"),
                description = ResourceUtil.GetString("Invoice_Desc_Refund_Discount"),
                total_amount = -discountLine.ReceiptPaymentAmount,
                quantity = lineNumber,
                tax_amount = 0,
                unit_price = -discountLine.ReceiptPaymentAmount,
                tax_rate_id = "NO_TAX",
                ledger_account_id = Entity.business.business_settings.customer_receipt_discount_ledger_account_id
            };

            salesInvoice.invoice_lines = new List<SalesArtefactLine>() { saleInvoiceDetail };

            // The list may still be null because the count above tolerated null, so it is created
            // here before Add.
            if (Entity.business.sales_invoices == null)
            {
                Entity.business.sales_invoices = new List<SalesInvoice>();
            }

            Validate(salesInvoice, salesInvoice.id);

            Entity.business.sales_invoices.Add(salesInvoice);

            // The adjustment invoice has already been added at this point, so a missing credit
            // note only skips the allocation and logs a warning.
            if (salesCreditnoteData == null)
            {
                Status.Warn(StatusArea.Customer_Payments, string.Format(ResourceUtil.GetString("Message_Cannot_Find_CreditNote"), discountLine.InvoiceNo));
                return;
            }

            //Create a Sales Invoice Credit Note allocation 
            //which allocates the lost discount invoice to the associated credit note:
            var contactAllocation = CreateContactAllocationInvoiceCreditNote(
                salesInvoice.contact_id, salesInvoice.date, salesInvoice.id, 
                salesCreditnoteData.id, salesInvoice.total_amount.Value);

            // The allocation is validated before it is added, in the same way as the invoice.
            Validate(contactAllocation, contactAllocation.id);

            ConvertHelper.AddContactAllocation(Entity, contactAllocation);

            // Reports the number of the new adjustment invoice once the invoice and its allocation
            // are both in place.
            Status.WarnIfUpgrading(StatusArea.Customer_Payments,
                string.Format(ResourceUtil.GetString(StringId.Message_NewAdjustmentInvoiceCreated),
                    salesInvoice.invoice_number));
        }

        /// <summary>
        /// Turns a discount line into a positive sales credit note and allocates it against the
        /// invoice whose number is in the line's InvoiceNo.
        /// </summary>
        protected override void CreateCreditNoteForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine)
        {
            int lineNumber = 1;

            // The id and the credit note number (next line) both use count plus one, or 1 for a
            // null list, and agree because nothing is added between them. The id is suffixed
            // "_HD".
            SalesCreditNote salesCreditnote = new SalesCreditNote()
            {
                id = ConvertHelper.GetSalesCreditNoteId(((Entity.business?.sales_credit_notes?.Count + 1) ?? 1) + "_HD", data.VendorCustomerId.ToString()),
            };
            salesCreditnote.credit_note_number = (Entity.business?.sales_credit_notes?.Count + 1) ?? 1;
            salesCreditnote.reference = GetJournalNumLabelAsPrefix(data.JournalId) + (discountLine.InvoiceNo);
            salesCreditnote.date = GetDate(data.Date);
            salesCreditnote.total_amount = discountLine.ReceiptPaymentAmount;
            salesCreditnote.contact_id = GetVerifyCustomerId(data.VendorCustomerId.ToString());
            // Unlike the invoice path, the address always comes from the business county and "CA",
            // because there is no source document to copy from.
            salesCreditnote.main_address = new ArtefactMainAddress()
            {
                region = Entity.business_address.county,
                country_id = "CA"
            };

            var saleCreditnoteDetail = new SalesArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(salesCreditnote.id, "1"),
                description = ResourceUtil.GetString("Invoice_Desc_Discount"),
                total_amount = discountLine.ReceiptPaymentAmount,
                quantity = lineNumber,
                tax_amount = 0,
                unit_price = discountLine.ReceiptPaymentAmount,
                tax_rate_id = "NO_TAX",
                ledger_account_id = Entity.business.business_settings.customer_receipt_discount_ledger_account_id
            };

            salesCreditnote.credit_note_lines = new List<SalesArtefactLine>() { saleCreditnoteDetail };


            // Creates the list before Add, because the count above allowed it to be null.
            if (Entity.business.sales_credit_notes == null)
            {
                Entity.business.sales_credit_notes = new List<SalesCreditNote>();
            }

            Validate(salesCreditnote, salesCreditnote.id);

            Entity.business.sales_credit_notes.Add(salesCreditnote);

            // This warning is raised whether or not the target invoice is found below.
            Status.WarnIfUpgrading(StatusArea.Customer_Payments, string.Format(ResourceUtil.GetString("Message_NewCreditNoteCreatedForInvoice"),
                        salesCreditnote.credit_note_number, discountLine.InvoiceNo));

            // Uses the same id builder as GetInvoiceId, so the lookup matches invoices that were
            // imported with that scheme.
            string invoiceId = GetInvoiceId(discountLine.InvoiceNo, data.VendorCustomerId.ToString());
            var salesInvoice = Entity.business.sales_invoices?.SingleOrDefault(x => x.id == invoiceId);
            // When no invoice matches, the credit note is left unallocated and no further message
            // is raised.
            if (salesInvoice != null)
            {
                var contactAllocation = CreateContactAllocationInvoiceCreditNote(
                    salesCreditnote.contact_id, salesCreditnote.date,
                    invoiceId, salesCreditnote.id,
                    salesCreditnote.total_amount.Value);

                ConvertHelper.AddContactAllocation(Entity, contactAllocation);
                // Adds the credit note total to the invoice's allocated amount, keeping it in step
                // with the allocation just added.
                AddInvoiceCreditNoteAllocatedAmount(salesInvoice.id, salesCreditnote.total_amount.Value);
            }

        }
    }
}
