/*
 * Turns source purchase invoices, credit notes and debit notes into target purchase invoices,
 * purchase credit notes, vendor payments, refunds, allocations and journal entries. ProcessEntity
 * keeps only those three source types and routes each by the sign of InvoiceAmount: zero goes to
 * the base class's ProcessZeroAmountInvoice, negative to AddToCreditNotes and positive to
 * AddToInvoice. A successful build is then checked for duty, goods-received-note and
 * inventory-variance amounts, each of which may add a journal entry. All results collect in six
 * per-entity lists, which ResetEntities must create before processing and SaveEntity later copies
 * into Entity through ConvertHelper. Ledger or bank accounts that fail validation are swapped for
 * replacements, with suspense journal entries posted for the swapped amounts.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using PurchaseInvoice = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.PurchaseInvoice;
using PurchaseCreditNote = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.PurchaseCreditNote;
using Journal = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Payables-side importer built on ImportInvoiceBase; the base class drives the ResetEntities,
    /// ProcessEntity, SaveEntity and OffsetEntity overrides and consumes the artefact-type and
    /// transaction-type strings returned at the bottom.
    /// </summary>
    public class ImportPurchaseInvoice : ImportInvoiceBase
    {
        /// <summary>
        /// Invoices built for the current source entity, including the single-line discount
        /// invoices from CreateInvoiceForDiscount; SaveEntity copies them into Entity.
        /// </summary>
        private List<PurchaseInvoice> _invoiceList;
        private List<PurchaseCreditNote> _creditNoteList;
        /// <summary>
        /// Payments from AddPayment and AddPaymentForCreditNoteDiscount, held until SaveEntity.
        /// </summary>
        private List<ContactPayment> _contactPaymentList;
        /// <summary>
        /// Refunds from AddRefund and from CreateContactRefundForPrepayment, held until SaveEntity.
        /// </summary>
        private List<ContactRefund> _contactRefundList;
        /// <summary>
        /// Prepayment allocations built by CreatePrepaymentPayment, held until SaveEntity.
        /// </summary>
        private List<ContactAllocation> _contactAllocationList;
        /// <summary>
        /// Extra journal entries for card fees, duty, goods received notes and inventory variance,
        /// held until SaveEntity.
        /// </summary>
        private List<Journal> _journalList;

        protected override bool CanDiscardTransaction { get { return false; } }
        /// <summary>
        /// Flags this importer as the payables side for the shared logic in the base class.
        /// </summary>
        protected override bool IsAR { get { return false; } }

        /// <summary>
        /// Gives each buffer a new list; the fields start as null, so the Add calls in the builders
        /// would throw if this did not run before ProcessEntity.
        /// </summary>
        protected override void ResetEntities()
        {
            _invoiceList = new List<PurchaseInvoice>();
            _creditNoteList = new List<PurchaseCreditNote>();
            _contactPaymentList = new List<ContactPayment>();
            _contactRefundList = new List<ContactRefund>();
            _contactAllocationList = new List<ContactAllocation>();
            _journalList = new List<Journal>();
        }

        protected override bool ProcessEntity(Sage.UK.ZALVADOR.S50.Migration.Common.ISourceEntity source)
        {
            // The as-cast yields null for any other source type, and null fails all three
            // is-tests, so such input returns false without further work.
            InvoiceBase inv = source as InvoiceBase;
            if (!(inv is Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.PurchaseInvoice)
                && !(inv is Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.PurchaseCreditNote)
                && !(inv is Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.PurchaseDebitNote))
            {
                return false;
            }

            bool result = false;
            // Sign routing example: an amount of -150 builds a credit note with total 150, while
            // +150 builds an invoice.
            if (inv.InvoiceAmount == 0)
            {                
                result = ProcessZeroAmountInvoice(inv);
            }
            else if (inv.InvoiceAmount < 0)
            {
                result = (AddToCreditNotes(inv) != null);
            }
            else
            {
                result = (AddToInvoice(inv) != null);
            }

            // The three checks run only after a successful build; each may append to _journalList
            // or raise a validation exception through ConvertHelper.ThrowValidationException.
            if (result) { VerifyDuty(inv); }
            if (result) { VerifyGoodsReceivedNote(inv); }
            if (result) { VerifyInventoryVariance(inv); }

            return result;
        }
        
        /// <summary>
        /// Copies the buffers into Entity in a fixed order: invoices, credit notes, payments,
        /// refunds, allocations, then journals; the null checks cover buffers that ResetEntities
        /// has not created.
        /// </summary>
        protected override void SaveEntity(Sage.UK.ZALVADOR.S50.Migration.Common.ISourceEntity source)
        {
            if (_invoiceList != null)
            {
                foreach (var invoice in _invoiceList)
                {
                    ConvertHelper.AddPurchaseInvoice(Entity, invoice);
                }
            }

            if (_creditNoteList != null)
            {
                foreach (var creditNote in _creditNoteList)
                {
                    ConvertHelper.AddPurchaseCreditNote(Entity, creditNote);
                }
            }

            if (_contactPaymentList != null)
            {
                foreach (var payment in _contactPaymentList)
                {
                    ConvertHelper.AddContactPayment(Entity, payment);
                }
            }

            if (_contactRefundList != null)
            {
                foreach (var refund in _contactRefundList)
                {
                    ConvertHelper.AddContactRefund(Entity, refund);
                }
            }

            if (_contactAllocationList != null)
            {
                foreach (var allocation in _contactAllocationList)
                {
                    ConvertHelper.AddContactAllocation(Entity, allocation);
                }
            }

            if (_journalList != null)
            {
                foreach (var je in _journalList)
                {
                    ConvertHelper.AddJournalEntry(Entity, je);
                }
            }
        }

        protected override void OffsetEntity(Sage.UK.ZALVADOR.S50.Migration.Common.ISourceEntity source, bool importJournalEntryOnly)
        {
            // The cast gives null when the source is not an InvoiceBase, and that null is passed
            // on to the base-class OffsetDuplicatedBalances.
            OffsetDuplicatedBalances(source as InvoiceBase, importJournalEntryOnly);
        }

        /// <summary>
        /// Builds one purchase invoice from a positive-amount source, plus its tax adjustment
        /// lines, any prepayment allocation and, when paid on post, its payment; returns the
        /// invoice id, or null when no line survives the filters or the payment step fails.
        /// </summary>
        protected override string AddToInvoice(InvoiceBase data)
        {
            // Ensures the target list exists in Entity, though the invoice itself is held in
            // _invoiceList until SaveEntity.
            if(Entity.business.purchase_invoices == null)
            {
                Entity.business.purchase_invoices = new List<PurchaseInvoice>();
            }

            PurchaseInvoice entity = new PurchaseInvoice();
            // The invoice id is derived from invoice number and vendor id;
            // CreateInvoiceForDiscount appends "_D" to the number so its invoice gets a separate
            // id.
            entity.id = ConvertHelper.GetPurchaseInvoiceId(data.InvoiceNo, data.VendorCustomerId.ToString());
            entity.vendor_reference = BelviVanImportHelper.GetNonEmpty(data.InvoiceNo);
            // The reference is the journal-number label prefix followed by the non-empty vendor
            // reference, and the payment reference reuses it later.
            entity.reference = GetJournalNumLabelAsPrefix(data.JournalId) + entity.vendor_reference;
            entity.date = GetDate(data.JournalDate);
            entity.due_date = GetDate(data.DueDate);
            entity.total_amount = data.InvoiceAmount;
            entity.contact_id = GetContactId(data);
            entity.notes = data.Comment;
            entity.invoice_lines = new List<PurchaseArtefactLine>();

            List<BelviVanTaxAdjustmentLine> taxAdjustments = new List<BelviVanTaxAdjustmentLine>();
            // The province is resolved once from the line taxes and the business address county,
            // then drives the tax region, the one-time contact check and each line's tax code
            // lookup.
            string province = ConvertHelper.DetermineProvinceByTaxes(data.GetIdentifiableInfo(), data.LineItems, Entity.business_address.county);
            entity.tax_address_region_id = BelviVanImportHelper.GetTaxAddressRegionId(province);
            // Overwrites the contact id set above with whatever VerifyOneTimeContactWithProvince
            // returns for this province.
            entity.contact_id = ConvertHelper.VerifyOneTimeContactWithProvince(Entity, entity.contact_id, province);
            foreach (var line in data.LineItems)
            {
                // process only lines with either amount or tax amount
                if (line.TotalLineAmount != 0 || line.TaxAmount != 0)
                {
                    PurchaseArtefactLine invoice_line = new PurchaseArtefactLine();
                    // The line id combines the invoice id with the source LineNum, so duplicate
                    // line numbers in one source give duplicate ids.
                    invoice_line.id = ConvertHelper.GetLineNumberId(entity.id, line.LineNum.ToString());
                    string accCode = line.AccountNo;

                    // A blank or "0" account falls back to the linked default freight expense
                    // account for freight lines and to default accounts payable otherwise. The
                    // choice is written back to line.AccountNo, so the duty, bank and variance
                    // steps that read AccountNo later see the same account.
                    if (string.IsNullOrWhiteSpace(accCode) || string.Equals(accCode, "0"))
                    {
                        accCode = line.IsFrieght ? Global.LinkedAccounts.DefaultFreightExpense : Global.LinkedAccounts.DefaultAccountPayable;
                        line.AccountNo = accCode;
                    }
                    
                    invoice_line.ledger_account_id = GetLedgerAccountId(accCode);
                    invoice_line.description = BelviVanImportHelper.GetNonEmptyOrNull(line.ItemCode + " " + line.ItemDesc);
                    // Quantity is made positive and its sign moved onto the price so their product
                    // keeps the source sign; for example, quantity -2 at price 5 becomes quantity
                    // 2 at unit price -5.
                    invoice_line.quantity = Math.Abs(line.Quantity);
                    invoice_line.unit_price = line.Quantity >= 0 ? line.Price : -line.Price;
                    invoice_line.total_amount = line.TotalLineAmount;
                    // The tax code lookup can return null, which the next block handles.
                    invoice_line.tax_rate_id = ConvertHelper.GetS1TaxCode(Entity, line, data.TaxLookupInfo, province, data.GetIdentifiableInfo());

                    invoice_line.tax_amount = line.TaxAmount;
                    // With no matching tax code the line becomes a "ZERO" line whose total
                    // excludes tax; for example, total 113 with tax 13 becomes total 100 with tax
                    // 0. The source line goes to CalculateTaxAdjOnIndividualLine, and any entry it
                    // adds to taxAdjustments becomes a separate tax adjustment line after the
                    // loop.
                    if (invoice_line.tax_rate_id == null) // no exact tax code exists in S1
                    {
                        invoice_line.tax_rate_id = "ZERO";
                        invoice_line.total_amount = invoice_line.total_amount - invoice_line.tax_amount;
                        invoice_line.tax_amount = 0.0m;
                        ConvertHelper.CalculateTaxAdjOnIndividualLine(Entity, data.GetIdentifiableInfo(), ref taxAdjustments, line, data.TaxLookupInfo, province);
                    }

                    // total_amount includes tax here, so the unit price is the net amount; for
                    // example, quantity 0, total 113 and tax 13 become quantity 1 at unit price
                    // 100.
                    if (invoice_line.quantity == 0 || (invoice_line.quantity == 1 && invoice_line.unit_price == 0))
                    {
                        //S1 does not allow quantity*unit_price (if any of these values is not zero) to be equal to zero
                        invoice_line.quantity = 1;
                        invoice_line.unit_price = invoice_line.total_amount - invoice_line.tax_amount;
                    }

                    // Lines left with zero total and zero tax after the adjustments above are
                    // dropped.
                    if (invoice_line.total_amount != 0 || invoice_line.tax_amount != 0)
                    {
                        // When validation returns a different account, the line moves to that
                        // account and a suspense journal entry records net amount plus PST; for
                        // example, total 113 and tax 13 with GetPstTaxAmount returning 8 gives 100
                        // + 8 = 108.
                        string newLedgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, invoice_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                        if (newLedgerAccountId != invoice_line.ledger_account_id)
                        {
                            // create suspense account journal entry
                            decimal amt = invoice_line.total_amount.Value - invoice_line.tax_amount.Value;
                            amt += BelviVanTax.GetPstTaxAmount(invoice_line.tax_amount, invoice_line.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                            CreateSuspenseLedgerAccountJournalEntry(newLedgerAccountId, amt, entity.reference, data.JournalId, data.JournalDate);
                            invoice_line.ledger_account_id = newLedgerAccountId;
                        }
                        // The account used by the line is marked hidden in the target ledger list.
                        BelviVanImportHelper.SetNominalAccountVisible(Entity, invoice_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Hidden);

                        // Runs before Validate and Add because it may change
                        // invoice_line.total_amount, and the balancing line it returns is added
                        // directly after the original.
                        PurchaseArtefactLine adjLine = CheckRoundOffError(data.GetIdentifiableInfo(), invoice_line, line.LineNum);

                        this.Validate(invoice_line, data.GetIdentifiableInfo(), true, true);
                        entity.invoice_lines.Add(invoice_line);

                        if (adjLine != null)
                        {
                            this.Validate(adjLine, data.GetIdentifiableInfo(), true, true);
                            entity.invoice_lines.Add(adjLine);
                        }
                    }
                }
            }

            // Invoice-level tax adjustments are calculated from all line items after the loop and
            // added to the same list as the per-line adjustments.
            ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjustments, province);
            foreach (BelviVanTaxAdjustmentLine line in taxAdjustments)
            {
                // Adjustments that net to zero produce no line.
                if (line.TotalTaxAmount != 0)
                {
                    PurchaseArtefactLine invoice_line = new PurchaseArtefactLine();
                    invoice_line.id = ConvertHelper.GetTaxAdjustmentId(entity.id, line.TaxCode);
                    // Account choice for the adjustment: its own ledger account when given, else
                    // the first invoice line's account, else the first hidden ledger account from
                    // GetFirstLedgerAccount.
                    invoice_line.ledger_account_id = string.IsNullOrEmpty(line.LedgerAccountId) ? entity?.invoice_lines?.FirstOrDefault()?.ledger_account_id : GetLedgerAccountId(line.LedgerAccountId);
                    if (string.IsNullOrEmpty(invoice_line.ledger_account_id))
                    {
                        invoice_line.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Hidden);
                    }
                    invoice_line.description = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + line.TaxTypeStr;
                    // Quantity 1, price 0 and total equal to tax make this a tax-only line; for
                    // example, an adjustment of 0.05 gives total 0.05 and tax 0.05.
                    invoice_line.quantity = 1;
                    invoice_line.unit_price = 0;
                    invoice_line.tax_rate_id = line.TaxCode;
                    invoice_line.total_amount = line.TotalTaxAmount;
                    invoice_line.tax_amount = line.TotalTaxAmount;

                    // The line carries no net amount, so only the PST share of its tax goes to the
                    // suspense entry when the account is replaced.
                    string newLedgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, invoice_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                    if (newLedgerAccountId != invoice_line.ledger_account_id)
                    {
                        // create suspense account journal entry
                        decimal amt = BelviVanTax.GetPstTaxAmount(invoice_line.tax_amount, invoice_line.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                        CreateSuspenseLedgerAccountJournalEntry(newLedgerAccountId, amt, entity.reference, data.JournalId, data.JournalDate);
                        invoice_line.ledger_account_id = newLedgerAccountId;
                    }
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, invoice_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Hidden);

                    this.Validate(invoice_line, data.GetIdentifiableInfo(), true, true);
                    entity.invoice_lines.Add(invoice_line);
                }
            }

            // An invoice with no surviving lines, such as one whose lines all have zero amount and
            // tax, is not buffered, and null is returned.
            if(entity.invoice_lines == null || entity.invoice_lines.Count == 0)
            {
                return null;
            }

            this.Validate(entity, data.GetIdentifiableInfo(), true, true);
            _invoiceList.Add(entity);

            // The prepayment allocation is made whether or not the invoice is paid on post;
            // CreatePrepaymentPayment does nothing when there is no PrepaymentLineItem.
            CreatePrepaymentPayment(data, entity);

            // Both branches return the invoice id; only a false AddPayment turns the result into
            // null.
            if (data.InvoicePaidOnPost)
            {
                if (!AddPayment(data, entity))
                {
                    return null;
                }

                return entity.id;
            }
            else
            {
                return entity.id;
            }
        }

        /// <summary>
        /// Builds the vendor payment that settles an invoice paid on post. The payment amount is
        /// the invoice total less prepayment and discount, and the bank account comes from the
        /// source or is searched for in journal entries. Returns true without a payment when the
        /// prepayment covers the whole total.
        /// </summary>
        private bool AddPayment(InvoiceBase data, PurchaseInvoice invoice)
        {
            if (data == null || !data.InvoicePaidOnPost) { return false; }
            // Example: total 500 with 500 prepaid leaves nothing to pay, so no payment is created
            // and the call still succeeds.
            if (invoice.total_amount - data.PrepaidAmount == 0) { return true; }

            if(Entity.business.contact_payments == null)
            {
                Entity.business.contact_payments = new List<ContactPayment>();
            }

            ContactPayment payment = new ContactPayment();            
            // One payment id per invoice number and vendor; the discount-invoice payment adds "_D"
            // to the number so its id differs.
            payment.id = ConvertHelper.GetPurchaseInvoicePaymentId(data.InvoiceNo, data.VendorCustomerId.ToString());
            payment.date = invoice.date;
            payment.total_amount = invoice.total_amount - data.PrepaidAmount;
            payment.reference = invoice.reference;
            // The payment-method reference is appended only for methods that
            // UsePaymentMethodReference accepts.
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                payment.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }
            payment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            payment.transaction_type_id = "VENDOR_PAYMENT";
            payment.contact_id = invoice.contact_id;
            payment.allocated_artefacts = new List<AllocatedArtefactPayment>();

            AllocatedArtefactPayment allocation = new AllocatedArtefactPayment();
            allocation.id = ConvertHelper.GetAllocationLineId(payment.id, "1");
            allocation.artefact_id = invoice.id;
            allocation.artefact_type = "PURCHASE_INVOICE";
            // Discount
            if (data.DiscAmount != 0)
            {
                // A fixed discount amount takes priority over a percentage.
                allocation.discount = data.DiscAmount;
            }
            else if (data.DiscPercent != 0)
            {
                // A percentage discount applies to the invoice total, or to the total less summed
                // line tax when DiscountBeforeTax is set, and is rounded to two places away from
                // zero. For example, total 113 with tax 13 at 2% gives 2.00 before tax or 2.26
                // after tax.
                decimal original = invoice.total_amount.Value;
                if (data.DiscountBeforeTax)
                {
                    original = invoice.total_amount.Value - invoice.invoice_lines.Sum(x => x.tax_amount).Value;
                }
                allocation.discount = Decimal.Round(original * data.DiscPercent / 100, 2, MidpointRounding.AwayFromZero);
                // The computed discount is stored back on the source so the variance extraction
                // later subtracts the same amount from the bank line.
                data.DiscAmount = allocation.discount.Value;
            }

            // The discount lowers the cash paid, and the allocation amount follows; for example,
            // total 113, prepaid 0 and discount 2.26 give a payment and allocation of 110.74, with
            // 2.26 as the allocation discount.
            if (allocation.discount != null && allocation.discount != 0)
            {
                payment.total_amount = payment.total_amount - allocation.discount;
            }
            allocation.amount = payment.total_amount;
            this.Validate(allocation, data.GetIdentifiableInfo(), true, true);
            payment.allocated_artefacts.Add(allocation);
            // The list is consolidated before the bank step even though it holds a single
            // allocation here.
            payment.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(payment.allocated_artefacts);

            // Bank
            var bankAccountCode = data.BankAccountNo;
            // With no source bank account, the source journal is searched for a bank account
            // matching the payment amount, given the accounts of non-zero lines. A code that is
            // found is written back to data.BankAccountNo so later steps use it.
            if (string.IsNullOrWhiteSpace(bankAccountCode) || bankAccountCode == "0")
            {
                List<string> accounts = data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo).ToList();
                bankAccountCode = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, payment.total_amount.Value, accounts);
                // For credit-card payments that still have no bank account, a card-specific search
                // returns a bank account, a second account and a fee amount. A separate card-fee
                // journal is added only when both accounts are found.
                if (string.IsNullOrEmpty(bankAccountCode) && data.PaymentMethod == S50PaymentMethod.CREDITCARD)
                {
                    string bankAccountCode2;
                    decimal ccFeeAmt;
                    bankAccountCode = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, payment.total_amount.Value, out bankAccountCode2, out ccFeeAmt);
                    if (!string.IsNullOrEmpty(bankAccountCode) && !string.IsNullOrEmpty(bankAccountCode2))
                    {
                        Journal ccFeeJE = ConvertHelper.CreateCreditCardFeeJE(data.InvoiceNo, data.JournalId, data.JournalDate, bankAccountCode, bankAccountCode2, ccFeeAmt);
                        this.Validate(ccFeeJE, data.GetIdentifiableInfo(), true, true);
                        _journalList.Add(ccFeeJE);
                    }
                }
            }

            // When bank validation swaps the account, a suspense bank entry is posted against the
            // original account for the negated payment total, because cash leaves the bank.
            payment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountCode);
            var newBankAccountCode = ConvertHelper.ValidateBankAccount(Entity, payment.bank_account_id, data.GetIdentifiableInfo(), true);
            if (newBankAccountCode != payment.bank_account_id)
            {
                CreateSuspenseBankAccountJournalEntry(payment.bank_account_id, -payment.total_amount.Value, payment.reference, data.JournalId, data.JournalDate);
                payment.bank_account_id = newBankAccountCode;
            }

            // Records the allocated amount against the invoice id through the base-class
            // AddInvoiceCreditNoteAllocatedAmount.
            AddInvoiceCreditNoteAllocatedAmount(allocation.artefact_id, allocation.amount.Value);

            this.Validate(payment, data.GetIdentifiableInfo(), true, true);
            _contactPaymentList.Add(payment);
            return true;
        }

        /// <summary>
        /// Pays the discount invoice made for a paid-on-post credit note in full, with no discount,
        /// under an id whose invoice number ends in "_D". The bank search here does not write back
        /// to data.BankAccountNo and adds no card-fee journal.
        /// </summary>
        private bool AddPaymentForCreditNoteDiscount(InvoiceBase data, PurchaseCreditNote creditNote, PurchaseInvoice invoiceForDiscount)
        {
            if (data == null || !data.InvoicePaidOnPost) { return false; }
            // A zero-value discount invoice needs no payment, so the call returns true straight
            // away.
            if (invoiceForDiscount.total_amount == 0) { return true; }
            
            if (Entity.business.contact_payments == null)
            {
                Entity.business.contact_payments = new List<ContactPayment>();
            }
            
            ContactPayment payment = new ContactPayment();
            payment.id = ConvertHelper.GetPurchaseInvoicePaymentId(data.InvoiceNo + "_D", data.VendorCustomerId.ToString());
            payment.date = invoiceForDiscount.date;
            payment.total_amount = invoiceForDiscount.total_amount;
            payment.reference = invoiceForDiscount.reference;
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                payment.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }
            payment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            payment.transaction_type_id = "VENDOR_PAYMENT";
            payment.contact_id = invoiceForDiscount.contact_id;
            payment.allocated_artefacts = new List<AllocatedArtefactPayment>();

            AllocatedArtefactPayment allocation = new AllocatedArtefactPayment();
            allocation.id = ConvertHelper.GetAllocationLineId(payment.id, "1");
            allocation.artefact_id = invoiceForDiscount.id;
            allocation.artefact_type = "PURCHASE_INVOICE";
            // The whole discount invoice total is allocated, with no discount on the allocation.
            allocation.discount = 0;
            allocation.amount = payment.total_amount;
            this.Validate(allocation, data.GetIdentifiableInfo(), true, true);
            payment.allocated_artefacts.Add(allocation);
            payment.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(payment.allocated_artefacts);

            // The bank search amount is credit-note total less prepayment less this payment; for
            // example, 113 - 0 - 2.26 = 110.74.
            decimal amount = creditNote.total_amount.Value - data.PrepaidAmount - allocation.amount.Value;
            // Bank
            var bankAccountCode = data.BankAccountNo;
            if (string.IsNullOrWhiteSpace(bankAccountCode) || bankAccountCode == "0")
            {
                List<string> accounts = data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo).ToList();
                bankAccountCode = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, amount, accounts);
                if (string.IsNullOrEmpty(bankAccountCode) && data.PaymentMethod == S50PaymentMethod.CREDITCARD)
                {
                    string bankAccountCode2;
                    decimal ccFeeAmt;
                    bankAccountCode = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, amount, out bankAccountCode2, out ccFeeAmt);
                }
            }
                        
            payment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountCode);
            var newBankAccountCode = ConvertHelper.ValidateBankAccount(Entity, payment.bank_account_id, data.GetIdentifiableInfo(), true);
            if (newBankAccountCode != payment.bank_account_id)
            {
                // The suspense entry uses the original bank id and the negated payment total, the
                // same as in AddPayment.
                CreateSuspenseBankAccountJournalEntry(payment.bank_account_id, -payment.total_amount.Value, payment.reference, data.JournalId, data.JournalDate);
                payment.bank_account_id = newBankAccountCode;
            }

            AddInvoiceCreditNoteAllocatedAmount(allocation.artefact_id, allocation.amount.Value);


            this.Validate(payment, data.GetIdentifiableInfo(), true, true);
            _contactPaymentList.Add(payment);
            return true;
        }
        
        /// <summary>
        /// Builds a purchase credit note from a negative-amount source, the mirror of AddToInvoice
        /// with amounts negated into positive credit-note values, then adds the prepayment refund
        /// and, when paid on post, the refund and any discount invoice; returns the credit note id
        /// or null.
        /// </summary>
        protected override string AddToCreditNotes(InvoiceBase data)
        {
            if (Entity.business.purchase_credit_notes == null)
            {
                Entity.business.purchase_credit_notes = new List<PurchaseCreditNote>();
            }

            PurchaseCreditNote entity = new PurchaseCreditNote();
            entity.id = ConvertHelper.GetPurchaseCreditNoteId(data.InvoiceNo, data.VendorCustomerId.ToString());
            entity.date = GetDate(data.JournalDate);
            // Unlike the invoice, the reference uses InvoiceNo as given, and no vendor reference
            // or due date is set.
            entity.reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.InvoiceNo;
            // The source amount is negative here, so Math.Abs gives the positive credit-note
            // total; for example, -113 becomes 113.
            entity.total_amount = Math.Abs(data.InvoiceAmount);
            entity.contact_id = GetContactId(data);
            entity.notes = data.Comment;
            entity.credit_note_lines = new List<PurchaseArtefactLine>();

            List<BelviVanTaxAdjustmentLine> taxAdjustments = new List<BelviVanTaxAdjustmentLine>();
            string province = ConvertHelper.DetermineProvinceByTaxes(data.GetIdentifiableInfo(), data.LineItems, Entity.business_address.county);
            entity.tax_address_region_id = BelviVanImportHelper.GetTaxAddressRegionId(province);
            entity.contact_id = ConvertHelper.VerifyOneTimeContactWithProvince(Entity, entity.contact_id, province);
            foreach (var line in data.LineItems)
            {
                // process only lines with either amount or tax amount
                if (line.TotalLineAmount != 0 || line.TaxAmount != 0)
                {
                    PurchaseArtefactLine invoice_line = new PurchaseArtefactLine();
                    invoice_line.id = ConvertHelper.GetLineNumberId(entity.id, line.LineNum.ToString());
                    string accCode = line.AccountNo;

                    // Missing accounts default to the same linked accounts as invoice lines and
                    // are written back to the source line as well.
                    if (string.IsNullOrWhiteSpace(accCode) || string.Equals(accCode, "0"))
                    {
                        accCode = line.IsFrieght ? Global.LinkedAccounts.DefaultFreightExpense : Global.LinkedAccounts.DefaultAccountPayable;
                        line.AccountNo = accCode;
                    }
                    
                    invoice_line.ledger_account_id = GetLedgerAccountId(accCode);
                    invoice_line.description = BelviVanImportHelper.GetNonEmptyOrNull(line.ItemCode + " " + line.ItemDesc);
                    // Signs are the reverse of the invoice case: source total -113 and tax -13
                    // become 113 and 13, and with a non-negative quantity the price is negated.
                    invoice_line.quantity = Math.Abs(line.Quantity);
                    invoice_line.unit_price = line.Quantity >= 0 ? -line.Price : line.Price;
                    invoice_line.total_amount = -line.TotalLineAmount;
                    invoice_line.tax_rate_id = ConvertHelper.GetS1TaxCode(Entity, line, data.TaxLookupInfo, province, data.GetIdentifiableInfo());

                    invoice_line.tax_amount = -line.TaxAmount;
                    // Same tax fallback as the invoice case: with no matching code the line
                    // becomes "ZERO", its total excludes tax, and any adjustment is recorded for
                    // later.
                    if (invoice_line.tax_rate_id == null) // no exact tax code exists in S1
                    {
                        invoice_line.tax_rate_id = "ZERO";
                        invoice_line.total_amount = invoice_line.total_amount - invoice_line.tax_amount;
                        invoice_line.tax_amount = 0.0m;
                        ConvertHelper.CalculateTaxAdjOnIndividualLine(Entity, data.GetIdentifiableInfo(), ref taxAdjustments, line, data.TaxLookupInfo, province);
                    }

                    // Same rule as on invoices: quantity 1, unit price equal to the net amount.
                    if (invoice_line.quantity == 0 || (invoice_line.quantity == 1 && invoice_line.unit_price == 0))
                    {
                        //S1 does not allow quantity*unit_price (if any of these values is not zero) to be equal to zero
                        invoice_line.quantity = 1;
                        invoice_line.unit_price = invoice_line.total_amount - invoice_line.tax_amount;
                    }

                    if (invoice_line.total_amount != 0 || invoice_line.tax_amount != 0)
                    {
                        string newLedgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, invoice_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                        if (newLedgerAccountId != invoice_line.ledger_account_id)
                        {
                            // create suspense account journal entry
                            decimal amt = invoice_line.total_amount.Value - invoice_line.tax_amount.Value;
                            amt += BelviVanTax.GetPstTaxAmount(invoice_line.tax_amount, invoice_line.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                            // The suspense amount is negated for credit notes, the opposite of the
                            // invoice case.
                            CreateSuspenseLedgerAccountJournalEntry(newLedgerAccountId, -amt, entity.reference, data.JournalId, data.JournalDate);
                            invoice_line.ledger_account_id = newLedgerAccountId;
                        }
                        BelviVanImportHelper.SetNominalAccountVisible(Entity, invoice_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Hidden);

                        // May raise the line total and returns a balancing line, which is added
                        // right after the original.
                        PurchaseArtefactLine adjLine = CheckRoundOffError(data.GetIdentifiableInfo(), invoice_line, line.LineNum);

                        this.Validate(invoice_line, data.GetIdentifiableInfo(), true, true);
                        entity.credit_note_lines.Add(invoice_line);

                        if (adjLine != null)
                        {
                            this.Validate(adjLine, data.GetIdentifiableInfo(), true, true);
                            entity.credit_note_lines.Add(adjLine);
                        }
                    }
                }
            }

            // Invoice-level tax adjustments for the credit note go into the same list as the
            // per-line ones.
            ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjustments, province);
            foreach (BelviVanTaxAdjustmentLine line in taxAdjustments)
            {
                if (line.TotalTaxAmount != 0)
                {
                    PurchaseArtefactLine invoice_line = new PurchaseArtefactLine();
                    invoice_line.id = ConvertHelper.GetTaxAdjustmentId(entity.id, line.TaxCode);
                    // Adjustment account: its own when given, else the first credit-note line's
                    // account, else the first hidden ledger account.
                    invoice_line.ledger_account_id = string.IsNullOrEmpty(line.LedgerAccountId) ? entity?.credit_note_lines?.FirstOrDefault()?.ledger_account_id : GetLedgerAccountId(line.LedgerAccountId);
                    if (string.IsNullOrEmpty(invoice_line.ledger_account_id))
                    {
                        invoice_line.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Hidden);
                    }
                    invoice_line.description = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + line.TaxTypeStr;
                    invoice_line.quantity = 1;
                    invoice_line.unit_price = 0;
                    invoice_line.tax_rate_id = line.TaxCode;
                    // Adjustment amounts are negated to match the credit note's sign convention.
                    invoice_line.total_amount = -line.TotalTaxAmount;
                    invoice_line.tax_amount = -line.TotalTaxAmount;

                    string newLedgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, invoice_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                    if (newLedgerAccountId != invoice_line.ledger_account_id)
                    {
                        // create suspense account journal entry
                        decimal amt = BelviVanTax.GetPstTaxAmount(invoice_line.tax_amount, invoice_line.tax_rate_id, data.TaxLookupInfo?.TaxEntryDate);
                        // Only the PST share of the adjustment, negated, goes to the suspense
                        // entry.
                        CreateSuspenseLedgerAccountJournalEntry(newLedgerAccountId, -amt, entity.reference, data.JournalId, data.JournalDate);
                        invoice_line.ledger_account_id = newLedgerAccountId;
                    }
                    BelviVanImportHelper.SetNominalAccountVisible(Entity, invoice_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Hidden);

                    this.Validate(invoice_line, data.GetIdentifiableInfo(), true, true);
                    entity.credit_note_lines.Add(invoice_line);
                }
            }

            // A credit note with no surviving lines is not buffered, and null is returned.
            if (entity.credit_note_lines == null || entity.credit_note_lines.Count == 0)
            {
                return null;
            }

            this.Validate(entity, data.GetIdentifiableInfo(), true, true);
            _creditNoteList.Add(entity);

            // Runs before AddRefund, so it reads data.BankAccountNo before any journal search in
            // AddRefund updates it.
            CreateContactRefundForPrepayment(data);

            if (data.InvoicePaidOnPost)
            {
                if (!AddRefund(data, entity))
                {
                    return null;
                }

                return entity.id;
            }
            else
            {
                return entity.id;
            }
        }

        /// <summary>
        /// Builds the vendor refund for a credit note paid on post and, when there is a discount, a
        /// balancing discount invoice. The refund total is the credit-note total less prepayment,
        /// and the discount is settled through that separate invoice. Returns true without a refund
        /// when the prepayment covers the whole total.
        /// </summary>
        private bool AddRefund(InvoiceBase data, PurchaseCreditNote note)
        {
            if (data == null || !data.InvoicePaidOnPost) { return false; }
            if (note.total_amount - data.PrepaidAmount == 0) { return true; }
            decimal discountAmt = 0;

            if (data.DiscAmount != 0 || data.DiscPercent != 0)
            {
                if (data.DiscAmount != 0)
                {
                    // A fixed discount amount is used with its source sign.
                    discountAmt = data.DiscAmount;
                }
                else if (data.DiscPercent != 0)
                {
                    // A percentage discount is computed as on invoices and then negated; for
                    // example, 2% after tax on 113 gives -2.26.
                    decimal original = note.total_amount.Value;
                    if (data.DiscountBeforeTax)
                    {
                        original = note.total_amount.Value - note.credit_note_lines.Sum(x => x.tax_amount).Value;
                    }
                    discountAmt = -1 * Decimal.Round(original * data.DiscPercent / 100, 2, MidpointRounding.AwayFromZero);
                }
                // create an invoice to balance the discount amount with the discount account
                CreateInvoiceForDiscount(data, note, discountAmt);
            }

            // The refund list in Entity is created if absent, though the refund itself is held in
            // _contactRefundList.
            if (Entity.business.contact_refunds == null)
            {
                Entity.business.contact_refunds = new List<ContactRefund>();
            }

            ContactRefund refund = new ContactRefund();
            refund.id = ConvertHelper.GetPurchaseCreditNoteRefundId(data.InvoiceNo, data.VendorCustomerId.ToString());
            refund.date = note.date;
            // The discount is not subtracted here; it is carried by the discount invoice and its
            // payment instead.
            refund.total_amount = note.total_amount - data.PrepaidAmount;
            refund.reference = note.reference;
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                refund.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }
            refund.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            refund.transaction_type_id = "VENDOR_REFUND";
            refund.contact_id = note.contact_id;
            refund.allocated_artefacts = new List<AllocatedArtefactRefund>();

            AllocatedArtefactRefund allocation = new AllocatedArtefactRefund();
            allocation.id = ConvertHelper.GetAllocationLineId(refund.id, "1");
            // The whole refund total is allocated to the credit note.
            allocation.amount = refund.total_amount;
            allocation.artefact_id = note.id;
            allocation.artefact_type = "PURCHASE_CREDIT_NOTE";
            this.Validate(allocation, data.GetIdentifiableInfo(), true, true);
            refund.allocated_artefacts.Add(allocation);
            refund.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(refund.allocated_artefacts);

            // Bank
            var bankAccountCode = data.BankAccountNo;
            if (string.IsNullOrWhiteSpace(bankAccountCode) || bankAccountCode == "0")
            {
                // The search amount is the negated sum of refund total and discount; for example,
                // refund 113 with discount -2.26 gives -110.74.
                decimal amount = -(refund.total_amount.Value + discountAmt);
                List<string> accounts = data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo).ToList();
                bankAccountCode = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, amount, accounts);
                if (string.IsNullOrEmpty(bankAccountCode) && data.PaymentMethod == S50PaymentMethod.CREDITCARD)
                {
                    string bankAccountCode2;
                    decimal ccFeeAmt;
                    // Same credit-card fallback as for payments, including the card-fee journal
                    // when both accounts are found.
                    bankAccountCode = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.JournalDate, amount, out bankAccountCode2, out ccFeeAmt);
                    if (!string.IsNullOrEmpty(bankAccountCode) && !string.IsNullOrEmpty(bankAccountCode2))
                    {
                        Journal ccFeeJE = ConvertHelper.CreateCreditCardFeeJE(data.InvoiceNo, data.JournalId, data.JournalDate, bankAccountCode, bankAccountCode2, ccFeeAmt);
                        this.Validate(ccFeeJE, data.GetIdentifiableInfo(), true, true);
                        _journalList.Add(ccFeeJE);
                    }
                }
            }

            refund.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountCode);
            var newBankAccountCode = ConvertHelper.ValidateBankAccount(Entity, refund.bank_account_id, data.GetIdentifiableInfo(), true);
            if (newBankAccountCode != refund.bank_account_id)
            {
                // For a refund, cash comes into the bank, so the suspense entry uses the positive
                // refund total.
                CreateSuspenseBankAccountJournalEntry(refund.bank_account_id, refund.total_amount.Value, refund.reference, data.JournalId, data.JournalDate);
                refund.bank_account_id = newBankAccountCode;
            }

            this.Validate(refund, data.GetIdentifiableInfo(), true, true);
            _contactRefundList.Add(refund);
            return true;
        }

        /// <summary>
        /// Creates a one-line invoice that balances the credit-note discount against the vendor
        /// payment discount account. For example, discountAmount -2.26 gives an invoice and line
        /// total of 2.26 with "NO_TAX" and zero tax. When paid on post the invoice is also paid,
        /// and a warning is logged either way.
        /// </summary>
        protected void CreateInvoiceForDiscount(InvoiceBase data, PurchaseCreditNote creditNote, decimal discountAmount)
        {
            int lineNum = 1;  // there is only one line for the discount
            // The "_D" suffix on the invoice number keeps this invoice's id apart from the normal
            // invoice id for the same number and vendor.
            PurchaseInvoice invoice = new PurchaseInvoice
            {
                id = ConvertHelper.GetPurchaseInvoiceId(data.InvoiceNo + "_D", data.VendorCustomerId.ToString()),
                vendor_reference = data.InvoiceNo,
                reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.InvoiceNo,
                date = GetDate(data.JournalDate),
                total_amount = -discountAmount,
                contact_id = GetContactId(data),
                due_date = GetDate(data.DueDate)
            };

            // The single line has quantity 1 and a unit price equal to its total, so quantity
            // times price matches the total.
            PurchaseArtefactLine line = new PurchaseArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(invoice.id, lineNum.ToString()),
                description = ResourceUtil.GetString("Invoice_Desc_Refund_Discount"),
                total_amount = -discountAmount,
                quantity = (decimal)lineNum,
                tax_amount = 0,
                unit_price = -discountAmount,
                tax_rate_id = "NO_TAX",
                ledger_account_id = Entity.business.business_settings.vendor_payment_discount_ledger_account_id,
            };

            invoice.invoice_lines = new List<PurchaseArtefactLine>() { line };

            if (Entity.business.purchase_invoices == null)
            {
                Entity.business.purchase_invoices = new List<PurchaseInvoice>();
            }

            // Validated with the invoice id as reference instead of the source's identifiable
            // info.
            this.Validate(invoice, invoice.id, true, true);
            _invoiceList.Add(invoice);
                        
            if (data.InvoicePaidOnPost) { AddPaymentForCreditNoteDiscount(data, creditNote, invoice); }

            if (creditNote == null)
            {
                Status.Warn(StatusArea.BulkImport, string.Format(ResourceUtil.GetString("Message_Cannot_Find_CreditNote"), data.InvoiceNo));
                return;
            }
            // When a credit note is present, logs that a new adjustment invoice was created, with
            // code 1090.
            Status.Warn(StatusArea.BulkImport, string.Format(ResourceUtil.GetString("Message_NewAdjustmentInvoiceCreated"), invoice.reference), 1090);
        }

        /// <summary>
        /// For each line with a duty amount, adds a pair of journal lines: the duty on the line's
        /// account and its negation on the default purchase duty account, each signed by account
        /// type. All pairs go into one journal carrying the source journal id and date, converted
        /// through ImportJournal. Missing duty account settings raise a validation exception.
        /// </summary>
        private void VerifyDuty(InvoiceBase data)
        {
            if (data?.LineItems == null) { return; }
            if (!data.LineItems.Any(x => x.DutyAmount != 0)) { return; }
            // Duty on any line requires the linked default duty account; without it a validation
            // exception is raised before any journal is built.
            if (string.IsNullOrWhiteSpace(Global.LinkedAccounts.DefaultPurchaseDutyAccount))
            {
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(),
                    ResourceUtil.GetString("Message_MissingImportDutyAccount"));
            }

            S50Journal s50Journal = new S50Journal();
            s50Journal.Id = data.JournalId;
            s50Journal.JournalNum = data.JournalId;
            s50Journal.Date = data.JournalDate;
            s50Journal.Reference = string.Format(ResourceUtil.GetString("JournalEntry_Reference_Duty"), data.InvoiceNo);
            s50Journal.JournalLines = new List<S50JournalLine>();

            foreach (var lineItem in data.LineItems)
            {
                if (lineItem.DutyAmount == 0) { continue; }

                S50JournalLine line1 = new S50JournalLine();
                // long.Parse throws on a non-numeric AccountNo; blank or "0" accounts were already
                // replaced with linked defaults while the invoice or credit note was built.
                line1.AccountID = long.Parse(lineItem.AccountNo);
                // Example: duty 10 gives +10 on the line account and -10 on the duty account, each
                // then signed by account type through GetJournalAmountByAccountType.
                line1.Amount = Sage50Helper.GetJournalAmountByAccountType(line1.AccountID, lineItem.DutyAmount);
                // Every pair reuses line numbers 1 and 2.
                line1.LineNum = 1;

                long dutyAcc = long.Parse(Global.LinkedAccounts.DefaultPurchaseDutyAccount);
                S50JournalLine line2 = new S50JournalLine();
                line2.AccountID = dutyAcc;
                line2.Amount = Sage50Helper.GetJournalAmountByAccountType(line2.AccountID, -lineItem.DutyAmount);
                line2.LineNum = 2;

                s50Journal.JournalLines.Add(line1);
                s50Journal.JournalLines.Add(line2);
            }

            Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal xmlJournal = new Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal();
            xmlJournal.MapRecord(s50Journal);
            Journal je = (new ImportJournal()).ConvertJournal(xmlJournal);
            // The "_Dty" suffix keeps this journal's id apart from the main journal converted from
            // the same source id.
            je.id += "_Dty";
            this.Validate(je, data.GetIdentifiableInfo(), true, true);
            if (je != null) { _journalList.Add(je); }
        }

        /// <summary>
        /// Builds an inventory-variance journal for invoices with stock items. The target journal
        /// and source S50Journal are found by journal id and date, and ExtractVarianceJournalEntry
        /// derives the entry from them. Any failure, including SingleOrDefault finding more than
        /// one match, is logged at debug level and raised as a validation exception.
        /// </summary>
        private void VerifyInventoryVariance(InvoiceBase data)
        {
            // Sources without line items or with journal id 0 are skipped.
            if (data?.LineItems == null || data.JournalId == 0) { return; }

            // Variance is expected only for non-service lines that have an item code, non-zero
            // cost and quantity, and either an inventory id or a deleted-inventory flag.
            bool hasInventoryVariance = data.LineItems.Any(x => x.Cost != 0 && x.Quantity != 0 && !x.IsServiceItem && !string.IsNullOrEmpty(x.ItemCode) && (x.InventoryId != 0 || x.DeletedInventory));
            if (!hasInventoryVariance) { return; }

            var journalId = data.JournalId.ToString();
            var date = data.JournalDate;
            var s1JourId = BelviVanImportHelper.GetJournalId(journalId, date);
            var s1Date = BelviVanImportHelper.GetDate(date);
            try
            {
                Journal s1Journal = Entity.business.journals?.SingleOrDefault(x => x.id == s1JourId && x.date == s1Date);
                S50Journal s50Journal = ExportGlobals.S50Journals?.SingleOrDefault(x => x.Id.ToString() == journalId && x.Date == date);
                Journal varianceJournalEntry = ExtractVarianceJournalEntry(data, s1Journal, s50Journal, out hasInventoryVariance);
                // A null result counts as an error only when extraction still reports a variance;
                // otherwise there was nothing to post.
                if (varianceJournalEntry == null)
                {
                    if (hasInventoryVariance)
                    {
                        ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract Inventory Variance journal entry information");
                    }
                    return;
                }

                this.Validate(varianceJournalEntry, data.GetIdentifiableInfo(), true, true);
                if (varianceJournalEntry != null) { _journalList.Add(varianceJournalEntry); }
            }
            catch (Exception ex)
            {
                Status.Debug(this, ex.Message);
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract Inventory Variance journal entry information");
            }
        }

        /// <summary>
        /// Derives the inventory-variance journal from a consolidated clone of the source journal.
        /// It removes purchase-tax, payables, prepaid, discount and UGS account lines and all
        /// liability, equity and revenue lines, adjusts the bank line, and subtracts each item's
        /// cost from its account. Remaining amounts become the only journal lines. Returns the
        /// converted journal with "_VAR", or null; hasVariance becomes false only when nothing
        /// remains.
        /// </summary>
        private Journal ExtractVarianceJournalEntry(InvoiceBase data, Journal s1Journal, S50Journal s50Journal, out bool hasVariance)
        {
            hasVariance = true;
            if (data == null || s1Journal == null || s50Journal == null) { return null; }

            // The clone is edited so the shared ExportGlobals journal is left unchanged.
            S50Journal clonedS50Journal = s50Journal.Clone() as S50Journal;
            clonedS50Journal.Reference += " - Variance";
            ConsolidateJournalLines(ref clonedS50Journal);

            List<string> taxAccountList = new List<string>();
            foreach (var lineItem in data.LineItems)
            {
                // Lines without a tax code or revision contribute no tax account.
                if (string.IsNullOrWhiteSpace(lineItem.TaxCodeId) || string.IsNullOrWhiteSpace(lineItem.TaxRevision))
                {
                    continue;
                }

                // get tax authority account
                CompanyTax tax = Global.CompanyTaxList.SingleOrDefault(x => x.TaxCodeId.ToString() == lineItem.TaxCodeId && ConvertHelper.IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                if (tax == null)
                {
                    continue;
                }

                foreach (var taxDetail in tax.TaxDetails)
                {
                    TaxAuthority taxAuthority = Global.TaxAuthorityList.FirstOrDefault(x => x.Id == taxDetail.TaxAuthId && ConvertHelper.IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                    if (taxAuthority != null && !taxAccountList.Contains(taxAuthority.AccountTrackTaxOnPurchases))
                    {
                        taxAccountList.Add(taxAuthority.AccountTrackTaxOnPurchases);
                    }
                }
            }
            // Lines on the collected purchase-tax accounts are removed from the clone.
            foreach (string taxAccount in taxAccountList)
            {
                clonedS50Journal.JournalLines.RemoveAll(x => x.AccountID.ToString() == taxAccount);
            }

            AccountCategoryMappingHelper categoryHelper = new AccountCategoryMappingHelper();
            // remove unnecessary lines from extracted journal entry which has Accounts Payable; Accounts Payable: Prepaid; and Purchasing Invoices and Credits: Purchase Discounts ledger accounts
            clonedS50Journal.JournalLines.RemoveAll
            (
                x => x.AccountID == Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters.ExportGlobals.S50LinkedAccount.DefaultAccountPayable
                    || x.AccountID == Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters.ExportGlobals.S50LinkedAccount.DefaultPayablePrepaymentAndPrepaid
                    || x.AccountID == Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters.ExportGlobals.S50LinkedAccount.DefaultPurchaseDiscount
                    || x.AccountID.ToString() == data.UGSAccountId
                    || categoryHelper.GetS50AccountGroup(x.AccountID) == "LIABILITY"
                    || categoryHelper.GetS50AccountGroup(x.AccountID) == "EQUITY"
                    || categoryHelper.GetS50AccountGroup(x.AccountID) == "REVENUE"
            );

            // The bank line, when present, is raised by the invoice amount less prepayment and
            // discount; for example, 113 - 0 - 2.26 = 110.74 is added to its amount.
            S50JournalLine bankJE = clonedS50Journal.JournalLines.SingleOrDefault(x => x.AccountID.ToString() == data.BankAccountNo);
            if (bankJE != null)
            {
                bankJE.Amount += data.InvoiceAmount - data.PrepaidAmount - data.DiscAmount;
            }
            Dictionary<string, decimal> extraVarianceLines = new Dictionary<string, decimal>();
            foreach (var lineItem in data.LineItems)
            {   
                // Lines with TransFrom 5 are left to the goods-received-note extraction, which
                // selects the same value.
                if (lineItem.TransFrom == 5) { continue; }

                // For most lines the variance is the item cost; freight lines use the net line
                // amount plus the PST share.
                decimal lineItemVariance = lineItem.Cost;
                if (lineItem.IsFrieght)
                {
                    // freight line taxes included in S1 invoice totals, so treat them as other invoice taxes 
                    lineItemVariance = lineItem.TotalLineAmount - lineItem.TaxAmount + GetPstTaxAmount(data, lineItem.LineNum);
                }
                if (lineItemVariance == 0) { continue; }
                
                // Negative cost needs to be deducted from the total
                if (lineItem.TotalLineAmount == 0)
                {
                    // When the line's total amount is zero, the cost is subtracted from the total,
                    // so its sign is reversed.
                    lineItemVariance *= -1;
                }
                
                S50JournalLine itemJE = clonedS50Journal.JournalLines.SingleOrDefault(x => x.AccountID.ToString() == lineItem.AccountNo);
                if (itemJE != null)
                {
                    // Subtracts the variance from the matching account line; for zero-amount item
                    // lines the variance is also recorded as an extra variance line for that
                    // account.
                    itemJE.Amount -= lineItemVariance;
                    if (lineItemVariance != 0 && lineItem.TotalLineAmount == 0)
                    {
                        if (!extraVarianceLines.Keys.Contains(lineItem.AccountNo)) { extraVarianceLines.Add(lineItem.AccountNo, 0); }
                        extraVarianceLines[lineItem.AccountNo] += lineItemVariance;
                    }
                }
                // for extra line in S50, map to S1 for purchase line item only, specifically Asset and Expense accounts
                else if (lineItemVariance != 0 && !string.IsNullOrWhiteSpace(lineItem.AccountNo) && !string.IsNullOrEmpty(lineItem.ItemCode))
                {
                    // Item lines with no matching journal line add an extra line only for asset or
                    // expense accounts, with the variance negated.
                    string accGroup = categoryHelper.GetS50AccountGroup(long.Parse(lineItem.AccountNo));
                    if (accGroup == "ASSET" || accGroup == "EXPENSE")
                    { 
                        string acctNo = lineItem.AccountNo;
                        if (!extraVarianceLines.Keys.Contains(acctNo)) { extraVarianceLines.Add(acctNo, 0); }
                        extraVarianceLines[acctNo] += -lineItemVariance;
                    }
                }
            }

            // Zero lines are dropped. All non-zero remainders move into extraVarianceLines and
            // their lines are zeroed and removed, so the clone is empty when the count check below
            // runs.
            clonedS50Journal.JournalLines.RemoveAll(x => x.Amount == 0);
            if (clonedS50Journal.JournalLines.Count != 0)
            {
                // move the remaining amounts into the extra variance lines
                foreach (var remainingLine in clonedS50Journal.JournalLines)
                {
                    string acctNo = remainingLine.AccountID.ToString();
                    if (!extraVarianceLines.Keys.Contains(acctNo)) { extraVarianceLines.Add(acctNo, 0); }
                    extraVarianceLines[acctNo] += remainingLine.Amount;
                    remainingLine.Amount = 0;
                }
                clonedS50Journal.JournalLines.RemoveAll(x => x.Amount == 0);
            }

            if (clonedS50Journal.JournalLines.Count == 0)
            {
                // With no extra lines there is no variance, and the caller is told so through
                // hasVariance.
                if (extraVarianceLines.Count == 0)
                {
                    hasVariance = false;
                    return null;
                }

                // The journal is rebuilt solely from the accumulated per-account amounts.
                foreach (var extraJELine in extraVarianceLines)
                {
                    S50JournalLine jeLine = new S50JournalLine();
                    jeLine.AccountID = extraJELine.Key.ToInt();
                    jeLine.Amount = extraJELine.Value;
                    clonedS50Journal.JournalLines.Add(jeLine);
                }

                // An unbalanced result returns null while hasVariance stays true, so the caller
                // raises a validation exception.
                if (clonedS50Journal.JournalLines.Sum(x => x.Amount) != 0)
                {
                    return null;
                }
            }

            if (clonedS50Journal.JournalLines.Count > 0)
            {
                Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal s50 = new Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal();
                s50.MapRecord(clonedS50Journal);
                Journal je = (new ImportJournal()).ConvertJournal(s50);
                je.id += "_VAR"; // different id so it will keep both
                return je;
            }
            return null;
        }

        /// <summary>
        /// Builds a goods-received-note journal when the source has a UGS account, a non-zero
        /// amount and at least one TransFrom 5 line with a non-zero total. It uses the same journal
        /// lookup and error handling as the variance check.
        /// </summary>
        private void VerifyGoodsReceivedNote(InvoiceBase data)
        {
            if (string.IsNullOrEmpty(data.UGSAccountId) || data.InvoiceAmount == 0) { return; }

            bool hasGoodsReceivedNote = data.LineItems.Any(x => x.TransFrom == 5 && x.TotalLineAmount != 0);
            if (!hasGoodsReceivedNote) { return; }

            var journalId = data.JournalId.ToString();
            var date = data.JournalDate;
            var s1JourId = BelviVanImportHelper.GetJournalId(journalId, date);
            var s1Date =BelviVanImportHelper.GetDate(date);
            try
            {
                Journal s1Journal = Entity.business.journals?.SingleOrDefault(x => x.id == s1JourId && x.date == s1Date);
                S50Journal s50Journal = ExportGlobals.S50Journals?.SingleOrDefault(x => x.Id.ToString() == journalId && x.Date == date);
                Journal goodsReceivedNoteJournalEntry = ExtractGoodsReceivedNoteJournalEntry(data, s1Journal, s50Journal);
                if (goodsReceivedNoteJournalEntry == null)
                {
                    // hasGoodsReceivedNote is already known to be true here, so a null result
                    // always raises the exception.
                    if (hasGoodsReceivedNote)
                    {
                        ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract GRN journal entry information");
                    }
                    return;
                }

                this.Validate(goodsReceivedNoteJournalEntry, data.GetIdentifiableInfo(), true, true);
                if (goodsReceivedNoteJournalEntry != null) { _journalList.Add(goodsReceivedNoteJournalEntry); }
            }
            catch (Exception ex)
            {
                Status.Debug(this, ex.Message);
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract GRN journal entry information");
            }
        }

        /// <summary>
        /// Keeps only the UGS and linked goods-received-note gain/loss lines of a cloned source
        /// journal. It adds one negated line per TransFrom 5 item, consolidates by account and,
        /// when a positive freight line exists, balances the total onto the freight account.
        /// Returns the converted journal with "_GRN", or null when any input is missing.
        /// </summary>
        private Journal ExtractGoodsReceivedNoteJournalEntry(InvoiceBase data, Journal s1Journal, S50Journal s50Journal)
        {
            if (data == null || s1Journal == null || s50Journal == null) { return null; }

            S50Journal clonedS50Journal = s50Journal.Clone() as S50Journal;
            clonedS50Journal.Reference += " - GRN";
            string frtLine = string.Empty;

            // remove unnecessary lines from extracted journal entry
            clonedS50Journal.JournalLines.RemoveAll(x =>
                    x.AccountID.ToString() != data.UGSAccountId
                    && x.AccountID.ToString() != Global.LinkedAccounts.GoodsReceivedNoteGainLossAccount
            );

            foreach (var lineItem in data.LineItems)
            {
                // get GRN Gain/Loss account from the freight line
                if (lineItem.IsFrieght && lineItem.TotalLineAmount > 0)
                {
                    // The last positive freight line's account becomes the balancing account, and
                    // freight lines never get their own GRN line.
                    frtLine = lineItem.AccountNo;
                    continue;
                }

                if (lineItem.TotalLineAmount == 0 || lineItem.TransFrom != 5) { continue; }
                S50JournalLine jeLine = new S50JournalLine();
                jeLine.AccountID = long.Parse(lineItem.AccountNo);
                // get total line amount + pst tax
                jeLine.Amount = Sage50Helper.GetJournalAmountByAccountType(jeLine.AccountID, lineItem.TotalLineAmount - lineItem.TaxAmount + GetPstTaxAmount(data, lineItem.LineNum));
                jeLine.Amount = jeLine.Amount * -1;
                clonedS50Journal.JournalLines.Add(jeLine);
            }
            ConsolidateJournalLines(ref clonedS50Journal);

            // freight gain/loss the same as GRN Gain loss account
            if (!string.IsNullOrEmpty(frtLine))
            {
                // The signed sum of the consolidated lines is offset by one line on the freight
                // account with the opposite sign, and nothing is added when the sum is already
                // zero.
                decimal total = 0;
                foreach (var jeLine in clonedS50Journal.JournalLines)
                {
                    // S1 includes the GRN Gain loss account credit amount
                    total += Sage50Helper.GetJournalAmountByAccountType(jeLine.AccountID, jeLine.Amount);
                }
                if (total != 0)
                {
                    S50JournalLine jeLine = new S50JournalLine();
                    jeLine.AccountID = long.Parse(frtLine);
                    jeLine.Amount = Sage50Helper.GetJournalAmountByAccountType(jeLine.AccountID, -total);
                    clonedS50Journal.JournalLines.Add(jeLine);
                }
            }

            Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal s50 = new Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal();
            s50.MapRecord(clonedS50Journal);
            Journal je = (new ImportJournal()).ConvertJournal(s50);
            je.id += "_GRN"; // different id so it will keep both

            return je;
        }

        // must use S50 Tax Authority account pst tax included in line amount 
        private decimal GetPstTaxAmount(InvoiceBase data, int lineNum)
        {
            // Returns 0 when no line has this number; SingleOrDefault throws when two lines share
            // it.
            InvoiceLineItemBase lineItem = data.LineItems.SingleOrDefault(x => x.LineNum == lineNum);
            if (lineItem == null)
            {
                return 0;
            }
            // Only the tax detail lines for this line number are summed.
            List<TaxDetailLineInfo> taxDetailLines = data.TaxLookupInfo.TaxDetailLines.Where(x => x.LineNum == lineNum)?.ToList();
            if (taxDetailLines == null)
            {
                return 0;
            }

            decimal result = 0;
            foreach (var taxDetail in taxDetailLines)
            {
                // Each detail counts only when its tax authority, chosen by id and the line's tax
                // revision, is of PST type; for example, details of GST 5 and PST 8 give 8.
                TaxAuthority taxAuthority = Global.TaxAuthorityList.FirstOrDefault(x => x.Id == taxDetail.TaxAuthId.ToString() && ConvertHelper.IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                if (taxAuthority != null && ConvertHelper.GetTaxType(taxAuthority.TaxType) == BelviVanTax.TaxType.PST)
                {
                    result += taxDetail.TaxAmount;
                }
            }
            return result;
        }

        /// <summary>
        /// Logs the line as modified, then checks quantity times unit price plus tax against the
        /// total through CalculateTotalAmountRoundOff. Any difference is moved into a separate
        /// adjustment line so the combined total is unchanged.
        /// </summary>
        private PurchaseArtefactLine CheckRoundOffError(string reference, PurchaseArtefactLine invoice_line, int lineNum)
        {   
            PurchaseArtefactLine adjLine = null;
            
            // Quantity may be negative in S1, modified invoice_line, not only the adjustment line
            this.Modify(invoice_line, string.Format(ResourceUtil.GetString("ErrorReport-ModifyInvoiceLine"), reference, invoice_line.id));
            // Example: if the helper returns 0.01, the line total rises by 0.01 and the adjustment
            // line carries -0.01 as both price and total, with zero tax.
            decimal round = BelviVanImportHelper.CalculateTotalAmountRoundOff(invoice_line.quantity, invoice_line.unit_price, invoice_line.tax_amount, invoice_line.total_amount, 0);
            // if total calculated error, add a new line for the difference
            if (round != 0)
            {
                // must change the original amount as new line added for line amount calculation
                invoice_line.total_amount += round;

                adjLine = new PurchaseArtefactLine();
                string lineDesc = invoice_line.description;
                if (string.IsNullOrWhiteSpace(lineDesc))
                {
                    // A line with no description is named "L" plus its line number in the
                    // adjustment description.
                    lineDesc = "L" + lineNum.ToString();
                }
                adjLine.description = ResourceUtil.GetString("JSON_RoundOffAdjLine") + lineDesc;
                // The adjustment id is derived from the original line id with "adj", so each line
                // can have at most one distinct adjustment id.
                adjLine.id = ConvertHelper.GetTaxAdjustmentId(invoice_line.id, "adj");
                adjLine.ledger_account_id = invoice_line.ledger_account_id;
                adjLine.tax_rate_id = invoice_line.tax_rate_id;
                adjLine.quantity = 1;
                adjLine.tax_amount = 0;
                adjLine.unit_price = adjLine.total_amount = -round;
            }

            return adjLine;
        }

        /// <summary>
        /// Builds a vendor allocation that applies the prepaid amount to the invoice. It allocates
        /// +PrepaidAmount to the invoice and -PrepaidAmount to the prepayment source; for example,
        /// 200 prepaid gives +200 and -200. Returns false only when there is no prepayment line.
        /// </summary>
        private bool CreatePrepaymentPayment(InvoiceBase data, PurchaseInvoice invoice)
        {
            if (data?.PrepaymentLineItem == null) { return false; }
            ContactAllocation paymentAllocation = CreateContactAllocation(data);

            // n goes from 1 to 2 across the two allocation lines, giving each line its own id.
            int n = 1;
            paymentAllocation.allocated_artefacts.Add(new AllocatedArtefact()
            {
                id = ConvertHelper.GetAllocationLineId(paymentAllocation.id, (n++).ToString()),
                artefact_type = "PURCHASE_INVOICE",
                artefact_id = invoice.id,
                amount = data.PrepaidAmount,
            });

            // Source PPD, can be Contact Payment or Supplier Opening Balance
            string paymentId = ConvertHelper.GetVendorContactPrepaymentId(data.PrepaymentLineItem.InvoiceNo, data.VendorCustomerId.ToString());
            string artefactType = "CONTACT_PAYMENT";
            // The vendor prepayment payment is used when Entity already holds one with the derived
            // id; otherwise the vendor's opening balance is the source. The != true test treats a
            // missing payment list as not found.
            if (Entity.business.contact_payments?.Any(x => x.id == paymentId) != true)
            {
                paymentId = ConvertHelper.GetVendorOpeningBalanceId(data.VendorCustomerId.ToString());
                artefactType = "SUPPLIER_OPENING_BALANCE";
            }

            paymentAllocation.allocated_artefacts.Add(new AllocatedArtefact()
            {
                id = ConvertHelper.GetAllocationLineId(paymentAllocation.id, (n++).ToString()),
                artefact_type = artefactType,
                artefact_id = paymentId,
                amount = -data.PrepaidAmount,
            });
            paymentAllocation.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(paymentAllocation.allocated_artefacts);
            this.Validate(paymentAllocation, data.GetIdentifiableInfo(), true, true);
            _contactAllocationList.Add(paymentAllocation);

            return true;
        }

        /// <summary>
        /// For a credit note with a prepayment line, adds a vendor refund of the absolute prepaid
        /// amount to the source bank account, with no allocation attached.
        /// </summary>
        private void CreateContactRefundForPrepayment(InvoiceBase data)
        {
            if (data?.PrepaymentLineItem == null) { return; }
            ContactRefund paymentRefund = new ContactRefund()
            {
                id = ConvertHelper.GetPurchasePaymentRefundId(data.PrepaymentLineItem.InvoiceNo, data.VendorCustomerId.ToString()),
                date = BelviVanImportHelper.GetDate(data.JournalDate),
                bank_account_id = ConvertHelper.GetBankAccountId(data.BankAccountNo),
                reference = GetJournalNumLabelAsPrefix(data.JournalId) + BelviVanImportHelper.GetNonEmpty(data.InvoiceNo),
                payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString()),
                transaction_type_id = "VENDOR_REFUND",
                contact_id = GetContactId(data),
                total_amount = Math.Abs(data.PrepaidAmount),
            };
            
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                paymentRefund.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }                       

            var bankAccount = ConvertHelper.ValidateBankAccount(Entity, paymentRefund.bank_account_id, data.GetIdentifiableInfo(), true);
            if (bankAccount != paymentRefund.bank_account_id)
            {
                // When the bank account is swapped, a suspense entry for the positive refund total
                // is posted against the original account.
                CreateSuspenseBankAccountJournalEntry(paymentRefund.bank_account_id, paymentRefund.total_amount.Value, paymentRefund.reference, data.JournalId, data.JournalDate);
                paymentRefund.bank_account_id = bankAccount;
            }

            this.Validate(paymentRefund, data.GetIdentifiableInfo(), true, true);
            _contactRefundList.Add(paymentRefund);
        }

        /// <summary>
        /// Starts an empty vendor allocation for the source's contact and journal date; callers add
        /// the allocated artefacts.
        /// </summary>
        private ContactAllocation CreateContactAllocation(InvoiceBase data)
        {
            ContactAllocation entity = new ContactAllocation();
            
            if (Entity.business.contact_allocations == null)
            {
                Entity.business.contact_allocations = new List<ContactAllocation>();
            }
            // User could create multiple contact allocations with PPD per day(multiple vendors), hence the count+1.
            entity.id = ConvertHelper.GetContactAlloationId(Entity.business.contact_allocations.Count + 1);
            entity.contact_id = GetContactId(data);
            entity.transaction_type_id = "VENDOR_ALLOCATION";
            entity.date = BelviVanImportHelper.GetDate(data.JournalDate);
            entity.allocated_artefacts = new List<AllocatedArtefact>();
            return entity;
        }

        /// <summary>
        /// Gets the contact opening balance S1 entity.
        /// </summary>
        /// <param name="invoice">The invoice.</param>
        /// <returns></returns>
        protected override ContactOpeningBalances GetContactOpeningBalance(InvoiceBase invoice)
        {
            // Single throws unless exactly one supplier opening balance exists for the verified
            // vendor id.
            string contactId = GetVerifyVendorId(invoice.VendorCustomerId.ToString());
            return Entity.business.supplier_opening_balances.Single(x => x.contact_id == contactId);
        }

        protected override string GetContactId(string venCusId)
        {
            // Contact ids on the payables side are verified vendor ids.
            return GetVerifyVendorId(venCusId);
        }
        protected override string GetContactAllocationTransactionType()
        {
            // The type strings below match those this class writes directly when it builds
            // allocations and payments.
            return "VENDOR_ALLOCATION";
        }
        protected override string GetInvoiceArtefactType()
        {
            return "PURCHASE_INVOICE";
        }

        protected override string GetCreditNoteArtefactType()
        {
            return "PURCHASE_CREDIT_NOTE";
        }
    }
}
