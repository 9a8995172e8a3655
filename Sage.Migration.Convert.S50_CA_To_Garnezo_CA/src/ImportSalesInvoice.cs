/*
 * Converts source sales invoices, debit notes and credit notes into target sales invoices and
 * credit notes. It also creates the receipts, refunds, allocations and journal entries that go
 * with them. ProcessEntity routes each record by the sign of InvoiceAmount, and after a successful
 * conversion it adds delivery-order and COGS journal entries built from the matching S50Journal.
 * Converted objects collect in six private lists, which ResetEntities recreates and SaveEntity
 * pushes into Entity through ConvertHelper, so ResetEntities must run before the first
 * ProcessEntity. When ValidateLedgerAccount or ValidateBankAccount substitutes an account, a
 * suspense journal entry records the amount at the original account.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

using S50EnumHelper = Sage.CA.ZALVADOR.S50.Migration.S50.Helper.Sage50Helper;
using InvoiceBase = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.InvoiceBase;
using InvoiceLineItemBase = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.InvoiceLineItemBase;
using V50Journal = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal;
using S50DebitNote = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.SalesDebitNote;
using S50CreditNote = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.SalesCreditNote;
using S50Invoice = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.SalesInvoice;
using S50Journal = Sage.CA.ZALVADOR.S50.Migration.S50.S50Journal;
using S50JournalLine = Sage.CA.ZALVADOR.S50.Migration.S50.S50JournalLine;
using AccountCategoryMappingHelper = Sage.CA.ZALVADOR.S50.Migration.S50.AccountCategoryMappingHelper;
using ExportGlobals = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters.ExportGlobals;


namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Sales Invoice imports are based on SalesInvoice, SalesDebitNote and SalesCreditNote from V50
    /// </summary>
    public class ImportSalesInvoice : ImportInvoiceBase
    {
        #region Fields

        /// <summary>
        /// Per-entity accumulators. ProcessEntity and its helpers fill them, and SaveEntity flushes
        /// them. They stay null until ResetEntities runs, and every Add in this class dereferences
        /// them without a null check.
        /// </summary>
        private List<SalesInvoice> _invoiceList;
        private List<SalesCreditNote> _creditNoteList;
        private List<ContactPayment> _contactPaymentList;
        private List<ContactRefund> _contactRefundList;
        private List<ContactAllocation> _contactAllocationList;
        private List<Journal> _journalList;

        #endregion


        #region ImportEntityBase overrides

        /// <summary>
        /// Cannot retry and skip a transaction in same time.
        /// </summary>
        protected override bool CanDiscardTransaction
        {
            get { return false; }
        }

        /// <summary>
        /// Indicates if it's AR 
        /// </summary>
        protected override bool IsAR
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Reset global variables for all entities
        /// </summary>
        protected override void ResetEntities()
        {
            // Each call replaces the lists, so objects collected for the previous source entity
            // are dropped rather than saved twice.
            _invoiceList = new List<SalesInvoice>();
            _creditNoteList = new List<SalesCreditNote>();
            _contactPaymentList = new List<ContactPayment>();
            _contactRefundList = new List<ContactRefund>();
            _contactAllocationList = new List<ContactAllocation>();
            _journalList = new List<Journal>();
        }

        #endregion

        #region Process Entity



        /// <summary>
        /// Convert a sales invoice entity to Garnezo and add to list
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            // The as-cast yields null for any other source type. A null value fails all three type
            // tests below, so the method returns false before dereferencing data.
            InvoiceBase data = source as InvoiceBase;

            if (!(data is S50Invoice || data is S50CreditNote || data is S50DebitNote))
            {
                return false;
            }

            bool ret = false;

            // Routing by sign: an amount of 0 goes to ProcessZeroAmountInvoice. An amount of
            // -25.00 goes to AddToCreditNotes and becomes a credit note totalling 25.00. An amount
            // of 25.00 goes to AddToInvoice.
            if (data.InvoiceAmount == 0)
            {
                ret = ProcessZeroAmountInvoice(data);
            }
            else if (data.InvoiceAmount < 0)
            {
                // Both converters return the new document id, or null when no line survived or the
                // paid-on-post step returned false. Null maps to false.
                ret = AddToCreditNotes(data) != null;
            }
            else
            {
                ret = AddToInvoice(data) != null;
            }

            // Delivery-order and COGS journals are built only for records that produced a
            // document. Each check may throw a validation exception, and VerifyDeliveryOrder runs
            // first.
            if (ret)
            {
                VerifyDeliveryOrder(data);
            }
            if (ret)
            {
                VerifyInventoryCOGS(data);
            }
            return ret;
        }


        /// <summary>
        /// Save all transactions to entity after all data have been processed
        /// </summary>
        protected override void SaveEntity(ISourceEntity source)
        {
            // Each list is flushed item by item in a fixed order: invoices, credit notes,
            // payments, refunds, allocations, then journal entries. Null lists are skipped, so
            // SaveEntity before ResetEntities does nothing.
            if (_invoiceList != null)
            {
                foreach (SalesInvoice invoice in _invoiceList)
                {
                    ConvertHelper.AddSalesInvoice(Entity, invoice);
                }
            }
            if (_creditNoteList != null)
            {
                foreach (SalesCreditNote creditNote in _creditNoteList)
                {
                    ConvertHelper.AddSalesCreditNote(Entity, creditNote);
                }
            }
            if (_contactPaymentList != null)
            {
                foreach (ContactPayment payment in _contactPaymentList)
                {
                    ConvertHelper.AddContactPayment(Entity, payment);
                }
            }
            if (_contactRefundList != null)
            {
                foreach (ContactRefund refund in _contactRefundList)
                {
                    ConvertHelper.AddContactRefund(Entity, refund);
                }
            }

            if (_contactAllocationList != null)
            {
                foreach (ContactAllocation allocation in _contactAllocationList)
                {
                    ConvertHelper.AddContactAllocation(Entity, allocation);
                }
            }

            if (_journalList != null)
            {
                foreach (Journal entry in _journalList)
                {
                    ConvertHelper.AddJournalEntry(Entity, entry);
                }
            }
        }


        /// <summary>
        /// Create offsetting transactions for entity
        /// </summary>
        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
            // A source that is not an InvoiceBase reaches OffsetDuplicatedBalances as null.
            OffsetDuplicatedBalances(source as InvoiceBase, importJournalEntryOnly);
        }

        #endregion

        #region ImportSalesInvoice Methods


        /// <summary>
        /// Process a sales invoice and store it in the list
        /// </summary>
        /// <param name="data">The source entity</param>
        protected override string AddToInvoice(InvoiceBase data)
        {
            // Get the invoice list
            if (Entity.business.sales_invoices == null)
            {
                // The list is created only so Count can be read below. The new invoice is stored
                // in _invoiceList, not here.
                Entity.business.sales_invoices = new List<SalesInvoice>();
            }

            SalesInvoice invoice = new SalesInvoice();

            // The id is built from the source invoice number plus the customer id. The same pair
            // always yields the same id, and AddReceipt and line ids build on it.
            invoice.id = ConvertHelper.GetSalesInvoiceId(data.InvoiceNo, data.VendorCustomerId.ToString());
            // Numbering counts only invoices already stored in Entity. For example, 12 saved
            // invoices give number 13, and invoices still waiting in _invoiceList are not counted.
            invoice.invoice_number = Entity.business.sales_invoices.Count + 1;
            // The reference is the journal label prefix for the journal id followed by the invoice
            // number. AddReceipt copies it onto the payment.
            invoice.reference = this.GetJournalNumLabelAsPrefix(data.JournalId) + data.InvoiceNo.GetNonEmpty();
            invoice.date = GetDate(data.JournalDate);
            invoice.due_date = GetDate(data.DueDate);
            invoice.total_amount = data.InvoiceAmount;
            invoice.contact_id = GetContactId(data);
            invoice.notes = data.Comment;

            // The addresses are copied to locals because properties cannot be passed by ref.
            // PopulateAddress fills them and the results are written back.
            ArtefactMainAddress mainAddr = invoice.main_address;
            ArtefactAddress deliveryAddr = invoice.delivery_address;
            PopulateAddress(ref mainAddr, ref deliveryAddr, data);
            invoice.main_address = mainAddr;
            invoice.delivery_address = deliveryAddr;
            // The province comes from the delivery address region. It decides which one-time
            // contact is used and feeds each line's tax-code lookup.
            string province = AddressRegion.GetProvince(deliveryAddr.region, data.GetIdentifiableInfo());
            // This may replace the contact id set just above with one tied to the delivery
            // province.
            invoice.contact_id = ConvertHelper.VerifyOneTimeContactWithProvince(Entity, invoice.contact_id, province);

            invoice.invoice_lines = new List<SalesArtefactLine>();

            List<BelviVanTaxAdjustmentLine> taxAdjustmentLines = new List<BelviVanTaxAdjustmentLine>();
            foreach (InvoiceLineItemBase lineItem in data.LineItems)
            {
                // Lines with neither an amount nor tax are dropped before any id or account work
                // is done.
                if (lineItem.TotalLineAmount == 0 && lineItem.TaxAmount == 0)
                {
                    continue;
                }

                // add new invoice line
                SalesArtefactLine invoice_line = new SalesArtefactLine();

                invoice_line.id = ConvertHelper.GetLineNumberId(invoice.id, lineItem.LineNum.ToString());
                string accNo = lineItem.AccountNo;
                // A blank or "0" account falls back to the default freight revenue account for
                // freight lines, or to the default sales ledger account otherwise. The fallback is
                // written back to lineItem, so the bank-account search and the COGS extraction
                // later see the same account.
                if (string.IsNullOrWhiteSpace(accNo) || string.Equals(accNo, "0"))
                {
                    accNo = lineItem.IsFrieght
                                ? Global.LinkedAccounts.DefaultFreightRevenue
                                : ConvertHelper.GetS1DefaultSalesLedgerAccount(Entity);
                    lineItem.AccountNo = accNo;
                }
                invoice_line.ledger_account_id = GetLedgerAccountId(accNo);

                invoice_line.description = (lineItem.ItemCode + " " + lineItem.ItemDesc).GetNonEmptyOrNull();

                // The sign moves from quantity to unit price. For example, a quantity of -2 at
                // 10.00 becomes quantity 2 at -10.00.
                invoice_line.quantity = Math.Abs(lineItem.Quantity);

                // Set unit price according to quantity
                invoice_line.unit_price = lineItem.Quantity >= 0 ? lineItem.Price : -lineItem.Price;
                // total_amount is treated as gross, with tax included. The NO_TAX branch and the
                // quantity fallback below both subtract tax_amount from it to get the net.
                invoice_line.total_amount = lineItem.TotalLineAmount;

                // The tax code is looked up from the line, the invoice's tax lookup info and the
                // province. A null result means no target tax code matched.
                invoice_line.tax_rate_id = ConvertHelper.GetS1TaxCode(Entity, lineItem, data.TaxLookupInfo, AddressRegion.GetProvince(province, data.GetIdentifiableInfo()), data.GetIdentifiableInfo());

                //Now here set Tax amount as Original tax amount.
                invoice_line.tax_amount = lineItem.TaxAmount;

                // With no tax code the line becomes untaxed and its tax moves into
                // taxAdjustmentLines. For example, total 113 with tax 13 becomes total 100, tax 0,
                // NO_TAX, and the 13 is picked up by the adjustment lines added after the loop.
                if (invoice_line.tax_rate_id == null)
                {
                    invoice_line.tax_rate_id = "NO_TAX";
                    invoice_line.total_amount -= invoice_line.tax_amount;
                    invoice_line.tax_amount = 0.0M;
                    ConvertHelper.CalculateTaxAdjOnIndividualLine(Entity, data.GetIdentifiableInfo(), ref taxAdjustmentLines, lineItem, data.TaxLookupInfo, province);
                }
                // Because && binds tighter than ||, this fires for quantity 0, or for quantity 1
                // with price 0. Either way the line becomes quantity 1 at its net amount. For
                // example, total 113 and tax 13 give unit price 100.
                if(invoice_line.quantity == 0 || invoice_line.quantity == 1 && invoice_line.unit_price == 0)
                {
                    invoice_line.quantity = 1;
                    invoice_line.unit_price = invoice_line.total_amount - invoice_line.tax_amount;
                }

                // This is a second skip, because the NO_TAX step can zero a tax-only line. For
                // example, total 13 with tax 13 becomes 0 and 0 and is dropped here.
                if (invoice_line.total_amount == 0 && invoice_line.tax_amount == 0)  // if the line has no amount, skip
                {
                    continue;
                }

                // When the account fails validation, a replacement id comes back. A suspense entry
                // then carries the negated net amount, so a net of 100 posts -100, and the line
                // moves to the replacement account.
                String ledgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, invoice_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                if (ledgerAccountId != invoice_line.ledger_account_id)
                {
                    decimal totalAmountLessTax = invoice_line.total_amount.Value - invoice_line.tax_amount.Value; // Transfer for all the period
                    CreateSuspenseLedgerAccountJournalEntry(ledgerAccountId, -totalAmountLessTax, invoice.reference, data.JournalId, data.JournalDate);
                    invoice_line.ledger_account_id = ledgerAccountId;
                }

                BelviVanImportHelper.SetNominalAccountVisible(Entity, invoice_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Do_Nothing);

                // This runs before Validate because it may change invoice_line.total_amount. It
                // also returns a companion line that offsets that change.
                SalesArtefactLine roundOffAdjLine = CheckRoundOffError(data.GetIdentifiableInfo(), invoice_line, lineItem.LineNum);

                // add one line to current invoice
                Validate(invoice_line, data.GetIdentifiableInfo(), true, true);
                invoice.invoice_lines.Add(invoice_line);
                if (roundOffAdjLine != null)
                {
                    Validate(roundOffAdjLine, data.GetIdentifiableInfo(), true, true);
                    invoice.invoice_lines.Add(roundOffAdjLine);
                }
            }
            // Once all lines are processed, totals across every source line may add further
            // entries to the same taxAdjustmentLines list. The list is passed by ref and also
            // holds the entries made by the NO_TAX branch.
            ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjustmentLines, province);
            foreach (BelviVanTaxAdjustmentLine taxAdjustmentLine in taxAdjustmentLines)
            {
                // Adjustments that net to zero add no line.
                if (taxAdjustmentLine.TotalTaxAmount == 0)
                {
                    continue;
                }
                SalesArtefactLine line = new SalesArtefactLine();
                line.id = ConvertHelper.GetTaxAdjustmentId(invoice.id, taxAdjustmentLine.TaxCode);
                // Ledger account fallback chain: first the adjustment's own account, then the
                // first invoice line's account, then the first ledger account in Entity. An
                // invoice with no lines yet skips straight to the last step through the
                // null-conditional chain.
                line.ledger_account_id = !string.IsNullOrEmpty(taxAdjustmentLine.LedgerAccountId) ? GetLedgerAccountId(taxAdjustmentLine.LedgerAccountId) : invoice?.invoice_lines?.FirstOrDefault()?.ledger_account_id;
                if (string.IsNullOrEmpty(line.ledger_account_id))
                {
                    line.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Do_Nothing);
                }
                line.description = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + taxAdjustmentLine.TaxTypeStr;
                // The line carries only tax: quantity 1 and unit price 0, with both total and tax
                // equal to the adjustment total.
                line.quantity = 1;
                line.unit_price = 0;
                line.tax_rate_id = taxAdjustmentLine.TaxCode;
                line.total_amount = taxAdjustmentLine.TotalTaxAmount;
                line.tax_amount = taxAdjustmentLine.TotalTaxAmount;
                Validate(line, data.GetIdentifiableInfo(), true, true);
                invoice.invoice_lines.Add(line);
            }

            // Skip current invoice if there is no any line
            if (invoice.invoice_lines == null || invoice.invoice_lines.Count == 0)
            {
                // With no lines nothing is stored and null is returned, so ProcessEntity reports
                // failure and skips the DO and COGS checks.
                return null;
            }

            // Validate and add invoice to the list
            Validate(invoice, data.GetIdentifiableInfo(), true, true);
            // The invoice is stored before the prepayment allocation and receipt are built. Both
            // reference invoice.id.
            _invoiceList.Add(invoice);

            // This runs whether or not the invoice was paid on post, and its result is not used.
            // It does nothing when there is no prepayment line.
            CreatePrepaymentReceipt(data, invoice);

            // Check if invoice is paid on post
            if (data.InvoicePaidOnPost)
            {
                // A false result from AddReceipt turns the whole invoice result into null, even
                // though the invoice is already in _invoiceList.
                if (!AddReceipt(data, invoice)) return null;
                else return invoice.id;
            }
            else
            {
                return invoice.id;
            }
        }


        /// <summary>
        /// Create contact payment for current invoice
        /// </summary>
        /// <param name="data">Source entity</param>
        /// <param name="invoice">Converted invoice entity</param>
        /// <returns></returns>
        private bool AddReceipt(InvoiceBase data, SalesInvoice invoice)
        {
            // Returns true without creating a payment when prepayments cover the invoice. For
            // example, a total of 200 with 200 prepaid leaves nothing to receive.
            if (data == null || !data.InvoicePaidOnPost) return false;
            // Payment amount
            if (invoice.total_amount - data.PrepaidAmount == 0) return true;

            // Get the payment list
            if (Entity.business.contact_payments == null)
            {
                // Ensures the Entity list exists, although this payment is held in
                // _contactPaymentList until SaveEntity.
                Entity.business.contact_payments = new List<ContactPayment>();
            }

            ContactPayment payment = new ContactPayment();

            // The payment id uses the same invoice number and customer pair as the invoice.
            payment.id = ConvertHelper.GetSalesInvoiceReceiptId(data.InvoiceNo, data.VendorCustomerId.ToString());
            payment.date = invoice.date;
            // Only the part not already prepaid is received. For example, a total of 500 with 100
            // prepaid gives 400 before any discount.
            payment.total_amount = invoice.total_amount - data.PrepaidAmount;
            payment.reference = invoice.reference; // Sage50 doesn't have payment reference, use invoice reference instead
            // The payment method reference is appended only for methods that
            // UsePaymentMethodReference accepts.
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                payment.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            payment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            payment.transaction_type_id = "CUSTOMER_RECEIPT";
            payment.contact_id = invoice.contact_id;
            payment.allocated_artefacts = new List<AllocatedArtefactPayment>();

            AllocatedArtefactPayment allocated_artefact = new AllocatedArtefactPayment();

            allocated_artefact.id = ConvertHelper.GetAllocationLineId(payment.id, "1");
            allocated_artefact.artefact_id = invoice.id;
            allocated_artefact.artefact_type = "SALES_INVOICE";

            // Check if there is a discount amount
            if (data.DiscAmount != 0)
            {
                // Use original discount amount if it's existed.
                allocated_artefact.discount = data.DiscAmount;
            }
            else if (data.DiscPercent != 0)
            {
                // Otherwise, calcualte discount amount
                decimal total = (decimal)invoice.total_amount;
                // With DiscountBeforeTax, the percentage applies to the total less the sum of line
                // taxes. That sum includes tax adjustment lines and excludes tax moved to NO_TAX
                // lines.
                if (data.DiscountBeforeTax)
                {
                    total -= (decimal)invoice.invoice_lines.Sum(x => x.tax_amount);
                }

                // Worked example with total 113, tax 13 and 2%: before tax gives (113-13)*2/100 =
                // 2.00, otherwise 2.26. Rounding is to cents, away from zero. The computed value
                // is written back to data.DiscAmount, which ExtractCOGSJournalEntry later
                // subtracts from the bank line.
                allocated_artefact.discount = decimal.Round(total * data.DiscPercent / 100, 2, MidpointRounding.AwayFromZero);

                //Update discount amount so invoice allocation can be updated later
                data.DiscAmount = (decimal)allocated_artefact.discount;
            }

            // The discount reduces the cash received but is kept on the allocation. For example,
            // 400 with a discount of 2 gives a payment and allocated amount of 398.
            if (allocated_artefact.discount != null && allocated_artefact.discount != 0)
            {
                payment.total_amount -= allocated_artefact.discount;
            }
            allocated_artefact.amount = payment.total_amount;

            Validate(allocated_artefact, data.GetIdentifiableInfo(), true, true);
            payment.allocated_artefacts.Add(allocated_artefact);

            // Consolidation runs even for this single allocation line, so payments and refunds
            // take the same path.
            payment.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(payment.allocated_artefacts);

            //Use bank account no from journalEntries which is live, not the migrated Sage50 data
            var bankAccountId = data.BankAccountNo;
            // With no usable bank account, a matching journal entry is searched for by journal id,
            // date, payment amount and the accounts of non-zero lines. The result is also stored
            // in data.BankAccountNo for the COGS step.
            if (string.IsNullOrWhiteSpace(bankAccountId) || bankAccountId == "0")
            {
                IEnumerable<string> lineItemsAccountNos =
                    data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo);

                bankAccountId = data.BankAccountNo =
                    ConvertHelper.FindBankAccountInJournalEntries(
                        Entity,
                        data.JournalId.ToString(),
                        data.JournalDate,
                        payment.total_amount.Value,
                        lineItemsAccountNos.ToList());
                // Credit card payments get a second search that also returns the card's bank
                // account and fee. When both accounts are found, a fee journal entry is added to
                // _journalList.
                if (string.IsNullOrEmpty(bankAccountId) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50PaymentMethod.CREDITCARD)
                {
                    bankAccountId = data.BankAccountNo =
                        ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(
                            Entity,
                            data.JournalId.ToString(),
                            data.JournalDate,
                            payment.total_amount.Value,
                            out var bankAccountNo,
                            out var feeAmount);

                    if (!string.IsNullOrEmpty(bankAccountId) && !string.IsNullOrEmpty(bankAccountNo))
                    {
                        Journal je = ConvertHelper.CreateCreditCardFeeJE(data.InvoiceNo, data.JournalId, data.JournalDate, bankAccountId, bankAccountNo, feeAmount);
                        Validate(je, data.GetIdentifiableInfo(), true, true);
                        _journalList.Add(je);
                    }
                }
            }
            // The source account number is converted to a target id, then validated. A substituted
            // id triggers a suspense entry for the full payment amount at the original bank
            // account.
            payment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountId);
            string bankAccountIdResult = ConvertHelper.ValidateBankAccount(Entity, payment.bank_account_id, data.GetIdentifiableInfo(), true);

            if (bankAccountIdResult != payment.bank_account_id)
            {
                decimal amount = (decimal)payment.total_amount; // Transfer for all the period
                CreateSuspenseBankAccountJournalEntry(payment.bank_account_id, amount, payment.reference, data.JournalId, data.JournalDate);
                payment.bank_account_id = bankAccountIdResult;
            }

            // Records the net allocated amount against the invoice id so later allocation logic
            // can see how much of the invoice is settled.
            AddInvoiceCreditNoteAllocatedAmount(allocated_artefact.artefact_id, (decimal)allocated_artefact.amount);
            Validate(payment, data.GetIdentifiableInfo(), true, true);
            _contactPaymentList.Add(payment);
            return true;
        }

        /// <summary>
        /// This is used to create contact payment for credit note when the credit note has discount.
        /// Since after discount in S50, the total is added to invoice, so we need to create payment for the discount invoice.
        /// </summary>
        /// <param name="data">Source entity</param>
        /// <param name="creditNote">Converted credit note entity</param>
        /// <param name="invoiceForDiscount">Invoice for the discount</param>
        /// <returns></returns>
        private bool AddReceiptForCreditNoteDiscount(InvoiceBase data, SalesCreditNote creditNote, SalesInvoice invoiceForDiscount)
        {
            // Builds the receipt that settles the discount invoice made by
            // CreateInvoiceForDiscount. A zero-total discount invoice returns true without a
            // payment.
            if (data == null || !data.InvoicePaidOnPost) return false;
            // Payment amount
            if (invoiceForDiscount.total_amount == 0) return true;

            // Get the payment list
            if (Entity.business.contact_payments == null)
            {
                Entity.business.contact_payments = new List<ContactPayment>();
            }

            ContactPayment payment = new ContactPayment();

            // The "_D" suffix matches the suffix on the discount invoice id, keeping this receipt
            // id apart from an ordinary receipt for the same number.
            payment.id = ConvertHelper.GetSalesInvoiceReceiptId(data.InvoiceNo + "_D", data.VendorCustomerId.ToString());
            payment.date = invoiceForDiscount.date;

            // The full discount invoice total is received with no discount of its own, so the
            // allocated amount equals the payment total.
            payment.total_amount = invoiceForDiscount.total_amount;
            payment.reference = invoiceForDiscount.reference; // Sage50 doesn't have payment reference, use invoice reference instead
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                payment.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            payment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            payment.transaction_type_id = "CUSTOMER_RECEIPT";
            payment.contact_id = invoiceForDiscount.contact_id;
            payment.allocated_artefacts = new List<AllocatedArtefactPayment>();

            AllocatedArtefactPayment allocated_artefact = new AllocatedArtefactPayment();

            allocated_artefact.id = ConvertHelper.GetAllocationLineId(payment.id, "1");
            allocated_artefact.artefact_id = invoiceForDiscount.id;
            allocated_artefact.artefact_type = "SALES_INVOICE";

            allocated_artefact.discount = 0;
            allocated_artefact.amount = payment.total_amount;

            Validate(allocated_artefact, data.GetIdentifiableInfo(), true, true);
            payment.allocated_artefacts.Add(allocated_artefact);

            payment.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(payment.allocated_artefacts);

            // The bank search amount is the credit note total less prepayments less this receipt.
            // For example, a credit of 100, no prepayment and a discount invoice of 2 search for
            // 98.
            decimal remainingBalanceRemovable = (decimal) creditNote.total_amount - data.PrepaidAmount;
            decimal remainingBalanceToRemove = remainingBalanceRemovable - (decimal) allocated_artefact.amount;

            //Use bank account no from journalEntries which is live, not the migrated Sage50 data
            var bankAccountId = data.BankAccountNo;
            if (string.IsNullOrWhiteSpace(bankAccountId) || bankAccountId == "0")
            {
                IEnumerable<string> lineItemsAccountNos =
                    data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo);

                // The found account is not written back to data.BankAccountNo. The credit card
                // branch discards the card account and fee, so no fee journal entry is made here.
                bankAccountId =
                    ConvertHelper.FindBankAccountInJournalEntries(
                        Entity,
                        data.JournalId.ToString(),
                        data.JournalDate,
                        remainingBalanceToRemove,
                        lineItemsAccountNos.ToList());
                if (string.IsNullOrEmpty(bankAccountId) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50PaymentMethod.CREDITCARD)
                {
                    bankAccountId =
                        ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(
                            Entity,
                            data.JournalId.ToString(),
                            data.JournalDate,
                            remainingBalanceToRemove,
                            out _,
                            out _);
                }
            }
            payment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountId);

            string bankAccountIdResult = ConvertHelper.ValidateBankAccount(Entity, payment.bank_account_id, data.GetIdentifiableInfo(), true);

            if (bankAccountIdResult != payment.bank_account_id)
            {
                // The suspense entry uses the positive receipt amount at the original bank
                // account.
                CreateSuspenseBankAccountJournalEntry(payment.bank_account_id, (decimal)payment.total_amount, payment.reference, data.JournalId, data.JournalDate);
                payment.bank_account_id = bankAccountIdResult;
            }

            AddInvoiceCreditNoteAllocatedAmount(allocated_artefact.artefact_id, (decimal)allocated_artefact.amount);
            Validate(payment, data.GetIdentifiableInfo(), true, true);
            _contactPaymentList.Add(payment);
            return true;
        }

        /// <summary>
        /// Process a sales credit note and store it in the list
        /// </summary>
        /// <param name="data">The source entity</param>
        protected override string AddToCreditNotes(InvoiceBase data)
        {
            // Get the credit note list
            if (Entity.business.sales_credit_notes == null)
            {
                // The list is created only so Count can be read for the credit note number. The
                // note itself goes to _creditNoteList.
                Entity.business.sales_credit_notes = new List<SalesCreditNote>();
            }

            SalesCreditNote creditNote = new SalesCreditNote();

            creditNote.id = ConvertHelper.GetSalesCreditNoteId(data.InvoiceNo, data.VendorCustomerId.ToString());
            // Numbering counts only credit notes already stored in Entity, as with invoices.
            creditNote.credit_note_number = Entity.business.sales_credit_notes.Count + 1;
            creditNote.contact_id = GetContactId(data);
            creditNote.date = GetDate(data.JournalDate);
            creditNote.reference = this.GetJournalNumLabelAsPrefix(data.JournalId) + data.InvoiceNo.GetNonEmpty();
            // The source amount is negative on this path, so for example -50.00 is stored as
            // 50.00.
            creditNote.total_amount = Math.Abs(data.InvoiceAmount);
            creditNote.notes = data.Comment;
            ArtefactMainAddress mainAddr = creditNote.main_address;
            ArtefactAddress deliveryAddr = creditNote.delivery_address;
            PopulateAddress(ref mainAddr, ref deliveryAddr, data);
            creditNote.main_address = mainAddr;
            creditNote.delivery_address = deliveryAddr;
            // The raw delivery region is used as the province here, both for the one-time contact
            // check and for the later tax-adjustment calls. GetProvince is applied only inside the
            // tax-code lookup.
            var province = deliveryAddr.region;
            creditNote.contact_id = ConvertHelper.VerifyOneTimeContactWithProvince(Entity, creditNote.contact_id, province);

            creditNote.credit_note_lines = new List<SalesArtefactLine>();

            List<BelviVanTaxAdjustmentLine> taxAdjustmentLines = new List<BelviVanTaxAdjustmentLine>();
            foreach (InvoiceLineItemBase lineItem in data.LineItems)
            {
                if (lineItem.TotalLineAmount == 0 && lineItem.TaxAmount == 0)
                {
                    continue;
                }

                // add new credit note line
                SalesArtefactLine credit_note_line = new SalesArtefactLine();

                credit_note_line.id = ConvertHelper.GetLineNumberId(creditNote.id, lineItem.LineNum.ToString());
                string accNo = lineItem.AccountNo;
                // The account fallback mirrors AddToInvoice, including writing it back to
                // lineItem.
                if (string.IsNullOrWhiteSpace(accNo) || string.Equals(accNo, "0"))
                {
                    accNo = lineItem.IsFrieght
                                ? Global.LinkedAccounts.DefaultFreightRevenue
                                : ConvertHelper.GetS1DefaultSalesLedgerAccount(Entity);
                    lineItem.AccountNo = accNo;
                }
                credit_note_line.ledger_account_id = GetLedgerAccountId(accNo);

                credit_note_line.description = (lineItem.ItemCode + " " + lineItem.ItemDesc).GetNonEmptyOrNull();

                // Source credit lines carry negative amounts, so the sign is flipped. For example,
                // quantity -2 at 50 with total -113 and tax -13 becomes quantity 2 at 50, total
                // 113, tax 13.
                credit_note_line.quantity = Math.Abs(lineItem.Quantity);

                // Set unit price according to qty
                credit_note_line.unit_price = lineItem.Quantity >= 0 ? -lineItem.Price : lineItem.Price;
                // Total amount need to be negated
                credit_note_line.total_amount = -lineItem.TotalLineAmount;
                //Tax amount also need to be negated
                credit_note_line.tax_amount = -lineItem.TaxAmount;

                // Map tax code
                credit_note_line.tax_rate_id = ConvertHelper.GetS1TaxCode(Entity, lineItem, data.TaxLookupInfo, AddressRegion.GetProvince(province, data.GetIdentifiableInfo()), data.GetIdentifiableInfo());
                // An unmatched tax code moves the tax into adjustment lines and leaves the line at
                // its net amount under NO_TAX, as on invoices.
                if (credit_note_line.tax_rate_id == null)
                {
                    credit_note_line.tax_rate_id = "NO_TAX";
                    credit_note_line.total_amount -= credit_note_line.tax_amount;
                    credit_note_line.tax_amount = 0.0M;
                    ConvertHelper.CalculateTaxAdjOnIndividualLine(Entity, data.GetIdentifiableInfo(), ref taxAdjustmentLines, lineItem, data.TaxLookupInfo, province);
                }

                // The same fallback to quantity 1 at the net amount applies as on invoices.
                if (credit_note_line.quantity == 0 || credit_note_line.quantity == 1 && credit_note_line.unit_price == 0)
                {
                    credit_note_line.quantity = 1;
                    credit_note_line.unit_price = credit_note_line.total_amount - credit_note_line.tax_amount;
                }

                if (credit_note_line.total_amount == 0 &&
                    credit_note_line.tax_amount == 0)  // if the line has no amount, skip
                {
                    continue;
                }

                // Because credit lines are already positive, the suspense entry posts the positive
                // net. For example, 100 here posts 100, where an invoice line of the same size
                // posts -100.
                String ledgerAccountId = ConvertHelper.ValidateLedgerAccount(Entity, credit_note_line.ledger_account_id, data.GetIdentifiableInfo(), true);
                if (ledgerAccountId != credit_note_line.ledger_account_id)
                {
                    decimal totalAmountLessTax = credit_note_line.total_amount.Value - credit_note_line.tax_amount.Value; // Transfer for all the period
                    CreateSuspenseLedgerAccountJournalEntry(ledgerAccountId, totalAmountLessTax, creditNote.reference, data.JournalId, data.JournalDate);
                    credit_note_line.ledger_account_id = ledgerAccountId;
                }

                BelviVanImportHelper.SetNominalAccountVisible(Entity, credit_note_line.ledger_account_id, BelviVanImportHelper.JournalVisiblity.Do_Nothing);

                // Any round-off change is applied before Validate, and the companion line follows
                // the credit line.
                SalesArtefactLine roundOffAdjLine = CheckRoundOffError(data.GetIdentifiableInfo(), credit_note_line, lineItem.LineNum);

                // add one line to current Credit Note
                Validate(credit_note_line, data.GetIdentifiableInfo(), true, true);
                creditNote.credit_note_lines.Add(credit_note_line);
                if (roundOffAdjLine != null)
                {
                    Validate(roundOffAdjLine, data.GetIdentifiableInfo(), true, true);
                    creditNote.credit_note_lines.Add(roundOffAdjLine);
                }
            }

            // Adjustment amounts are negated below to match the flipped sign of the credit lines.
            ConvertHelper.CalculateTaxAdjOnTotalAmount(Entity, data.LineItems.Cast<InvoiceLineItemBase>().ToList(), data.TaxLookupInfo, ref taxAdjustmentLines, province);
            foreach (BelviVanTaxAdjustmentLine taxAdjustmentLine in taxAdjustmentLines)
            {
                if (taxAdjustmentLine.TotalTaxAmount == 0)
                {
                    continue;
                }
                SalesArtefactLine line = new SalesArtefactLine();
                line.id = ConvertHelper.GetTaxAdjustmentId(creditNote.id, taxAdjustmentLine.TaxCode);
                line.ledger_account_id = !string.IsNullOrEmpty(taxAdjustmentLine.LedgerAccountId) ? GetLedgerAccountId(taxAdjustmentLine.LedgerAccountId) : creditNote?.credit_note_lines?.FirstOrDefault()?.ledger_account_id;
                if (string.IsNullOrEmpty(line.ledger_account_id))
                {
                    line.ledger_account_id = ConvertHelper.GetFirstLedgerAccount(Entity, BelviVanImportHelper.JournalVisiblity.Do_Nothing);
                }
                line.description = ResourceUtil.GetString("JSON_TaxAdjustmentLine") + taxAdjustmentLine.TaxTypeStr;
                line.quantity = 1;
                line.unit_price = 0;
                line.tax_rate_id = taxAdjustmentLine.TaxCode;
                line.total_amount = -taxAdjustmentLine.TotalTaxAmount;
                line.tax_amount = -taxAdjustmentLine.TotalTaxAmount;
                Validate(line, data.GetIdentifiableInfo(), true, true);
                creditNote.credit_note_lines.Add(line);
            }

            // Skip current Credit note if there is no any line
            if (creditNote.credit_note_lines == null || creditNote.credit_note_lines.Count == 0)
            {
                // With no lines nothing is stored and null is returned.
                return null;
            }

            // Validate and add credit note to the list
            Validate(creditNote, data.GetIdentifiableInfo(), true, true);
            _creditNoteList.Add(creditNote);

            // This runs before the paid-on-post refund. It writes straight into Entity and does
            // nothing without a prepayment line.
            CreateContactRefundForPrepayment(data);

            // Check if credit note is paid on post
            if (data.InvoicePaidOnPost)
            {
                // Failure of AddRefund turns the result into null, although the credit note is
                // already in _creditNoteList.
                if (!AddRefund(data, creditNote)) return null;
                else return creditNote.id;
            }
            else
            {
                return creditNote.id;
            }
        }

        /// <summary>
        /// Create contact refund for current credit note
        /// </summary>
        /// <param name="data">Source entity</param>
        /// <param name="note">Converted credit note entity</param>
        /// <returns></returns>
        private bool AddRefund(InvoiceBase data, SalesCreditNote note)
        {
            if (data == null || !data.InvoicePaidOnPost) return false;
            // allocatedAmount stays 0 unless a discount applies. When prepayments equal the credit
            // note total, the method returns true before any discount invoice or refund is built.
            decimal allocatedAmount = 0;

            // Prepaid amount has been allocated to invoice, reduce allocated amount if there is a discount
            if (note.total_amount - data.PrepaidAmount == 0) return true;

            // A discount produces both an adjustment invoice and a change to the bank search
            // amount. A given DiscAmount is used as is, while a percentage is computed and
            // negated.
            if (data.DiscAmount != 0 || data.DiscPercent != 0)
            {
                if (data.DiscAmount != 0)
                {
                    // Use original discount amount if it's existed.
                    allocatedAmount = data.DiscAmount;
                }
                else if (data.DiscPercent != 0)
                {
                    // Otherwise, calcualte discount amount
                    decimal total = (decimal)note.total_amount;
                    // Worked example: a credit note of 100 with no tax at 2% gives -2.00, and
                    // CreateInvoiceForDiscount turns that into an invoice of 2.00. With
                    // DiscountBeforeTax, line taxes are removed first.
                    if (data.DiscountBeforeTax)
                    {
                        total -= (decimal)note.credit_note_lines.Sum(x => x.tax_amount);
                    }

                    // need to be negative amount
                    allocatedAmount = -1 * decimal.Round(total * data.DiscPercent / 100, 2, MidpointRounding.AwayFromZero);
                }
                //also add an invoice for the discount
                CreateInvoiceForDiscount(data, note, allocatedAmount);
            }

            // Get the refund list
            if (Entity.business.contact_refunds == null)
            {
                Entity.business.contact_refunds = new List<ContactRefund>();
            }

            ContactRefund refund = new ContactRefund();

            refund.id = ConvertHelper.GetSalesCreditNoteRefundId(data.InvoiceNo, data.VendorCustomerId.ToString());
            refund.date = note.date;
            // The refund covers the part of the credit note not already prepaid. For example, 100
            // with 30 prepaid refunds 70.
            refund.total_amount = note.total_amount - data.PrepaidAmount;
            refund.reference = note.reference; // Sage50 doesn't have payment reference, use invoice reference instead
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                refund.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            refund.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            refund.transaction_type_id = "CUSTOMER_REFUND";
            refund.contact_id = note.contact_id;
            refund.allocated_artefacts = new List<AllocatedArtefactRefund>();

            AllocatedArtefactRefund allocated_artefact = new AllocatedArtefactRefund();
            // One allocation covers the whole refund against this credit note.
            allocated_artefact.id = ConvertHelper.GetAllocationLineId(refund.id, "1");
            allocated_artefact.amount = refund.total_amount;
            allocated_artefact.artefact_id = note.id;
            allocated_artefact.artefact_type = "SALES_CREDIT_NOTE";

            refund.allocated_artefacts.Add(allocated_artefact);

            refund.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(refund.allocated_artefacts);

            //Use bank account no from journalEntries which is live, not the migrated Sage50 data
            var bankAccountId = data.BankAccountNo;
            if (string.IsNullOrWhiteSpace(bankAccountId) || bankAccountId == "0")
            {
                // The bank search amount is negative because money leaves the bank, and a discount
                // shrinks it. For example, a refund of 100 with allocatedAmount -2 searches for
                // -98.
                decimal remainingBalanceRemovable = (decimal)refund.total_amount + allocatedAmount;
                decimal remainingBalanceToRemove = -remainingBalanceRemovable;
                IEnumerable<string> lineItemsAccountNos =
                    data.LineItems.Where(x => x.TotalLineAmount != 0).Select(x => x.AccountNo);

                // The found account is stored back in data.BankAccountNo, so the COGS step can use
                // it.
                bankAccountId = data.BankAccountNo =
                    ConvertHelper.FindBankAccountInJournalEntries(
                        Entity,
                        data.JournalId.ToString(),
                        data.JournalDate,
                        remainingBalanceToRemove,
                        lineItemsAccountNos.ToList());
                // As in AddReceipt, a credit card search may also find a fee, and a fee journal
                // entry is queued when both accounts are known.
                if (string.IsNullOrEmpty(bankAccountId) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50PaymentMethod.CREDITCARD)
                {
                    bankAccountId = data.BankAccountNo =
                        ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(
                            Entity,
                            data.JournalId.ToString(),
                            data.JournalDate,
                            remainingBalanceToRemove,
                            out var bankAccountNo,
                            out var feeAmount);

                    if (!string.IsNullOrEmpty(bankAccountId) && !string.IsNullOrEmpty(bankAccountNo))
                    {
                        Journal je = ConvertHelper.CreateCreditCardFeeJE(data.InvoiceNo, data.JournalId, data.JournalDate, bankAccountId, bankAccountNo, feeAmount);
                        Validate(je, data.GetIdentifiableInfo(), true, true);
                        _journalList.Add(je);
                    }
                }
            }
            refund.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountId);

            string bankAccountIdResult = ConvertHelper.ValidateBankAccount(Entity, refund.bank_account_id, data.GetIdentifiableInfo(), true);

            if (bankAccountIdResult != refund.bank_account_id)
            {
                // The suspense entry uses the negated refund total because the refund is an
                // outflow.
                CreateSuspenseBankAccountJournalEntry(refund.bank_account_id, (decimal)-refund.total_amount, refund.reference, data.JournalId, data.JournalDate);
                refund.bank_account_id = bankAccountIdResult;
            }

            Validate(refund, data.GetIdentifiableInfo(), true, true);
            _contactRefundList.Add(refund);
            return true;
        }

        /// <summary>
        /// Create a corresponding invoice to the correct discount amount in Sage50
        /// Use negative total amount so it can be identified as a discount for users and Sage50 users can see it correctly
        /// </summary>
        /// <param name="data">credit note from Sage50 source</param>
        /// <param name="creditNote">converted credit note</param>
        /// <param name="discountAmount">discount amount of the credit note</param>
        protected void CreateInvoiceForDiscount(InvoiceBase data, SalesCreditNote creditNote, decimal discountAmount)
        {
            // lineCounter supplies both the single line's id suffix and its quantity of 1, and is
            // incremented after use.
            int lineCounter = 1;
            ArtefactMainAddress addr = creditNote?.main_address;

            // The "_D" suffix keeps this invoice apart from any invoice with the same number. The
            // number is one more than the invoices stored in Entity, or 1 when there is no list.
            // The total is the negated discount, so -2.00 gives 2.00.
            SalesInvoice invoice = new SalesInvoice
            {
                id = ConvertHelper.GetSalesInvoiceId(data.InvoiceNo + "_D", data.VendorCustomerId.ToString()),
                invoice_number = (Entity.business?.sales_invoices?.Count + 1) ?? 1,
                reference = this.GetJournalNumLabelAsPrefix(data.JournalId) + data.InvoiceNo,
                date = GetDate(data.JournalDate),
                total_amount = -discountAmount,
                contact_id = GetContactId(data),
                due_date = GetDate(data.DueDate),
                main_address = addr ?? new ArtefactMainAddress() { region = Entity.business_address.county, country_id = "CA" },
            };
            SalesInvoice discountInvoice = invoice;

            //Add lines on invoice
            SalesArtefactLine salesArtefactLine = new SalesArtefactLine
            {
                id = ConvertHelper.GetLineNumberId(discountInvoice.id, lineCounter.ToString()),
                description = ResourceUtil.GetString("Invoice_Desc_Refund_Discount"),
                total_amount = -discountAmount,
                tax_amount = 0,
                unit_price = -discountAmount,
                quantity = lineCounter++,
                tax_rate_id = "NO_TAX",
                ledger_account_id = Entity.business.business_settings.customer_receipt_discount_ledger_account_id
            };
            discountInvoice.invoice_lines = new List<SalesArtefactLine> { salesArtefactLine };

            if (Entity.business.sales_invoices == null)
            {
                Entity.business.sales_invoices = new List<SalesInvoice>();
            }
            // The invoice id serves as the identifying info for validation messages here.
            Validate(discountInvoice, discountInvoice.id, true, true);

            _invoiceList.Add(discountInvoice);

            // The matching receipt is made only for paid-on-post records.
            if (data.InvoicePaidOnPost)
            {
                AddReceiptForCreditNoteDiscount(data, creditNote, discountInvoice);
            }

            // Without a credit note, a not-found warning is raised and the method returns. The
            // invoice and any receipt are already queued, and the adjustment-invoice warning is
            // not raised.
            if (creditNote == null)
            {
                Status.Warn(
                    StatusArea.Converting,
                    string.Format(ResourceUtil.GetString("Message_Cannot_Find_CreditNote"),
                    data.InvoiceNo),
                    0);
                return;
            }

            // Reports the number of the new adjustment invoice as a conversion warning.
            Status.Warn(
                StatusArea.Converting,
                string.Format(ResourceUtil.GetString("Message_NewAdjustmentInvoiceCreated"),
                discountInvoice.invoice_number),
                1090);
        }


        #region COGS Methods

        private void VerifyInventoryCOGS(InvoiceBase data)
        {
            // Nothing is built without lines or a journal id. A COGS entry is needed only if some
            // line has a cost, a quantity, an item code, is not a service item, and refers to an
            // inventory record or a deleted one.
            if (data?.LineItems == null || data.JournalId == 0)
            {
                return;
            }
            //Verification only required for service items which is set up as Cost of Sales and Inventory
            if (!data.LineItems.Any(x => x.Cost != 0 && x.Quantity != 0 && !x.IsServiceItem && !string.IsNullOrEmpty(x.ItemCode)
                && (x.InventoryId != 0 || x.DeletedInventory)))
            {
                return;
            }

            // get gain or loss account transation from S1 entities
            string s50JournalId = data.JournalId.ToString();
            DateTime s50JournalDate = data.JournalDate;
            // The target journal id and date are derived from the source id and date, so the
            // converted journal can be found.
            string s1JourId = BelviVanImportHelper.GetJournalId(s50JournalId, s50JournalDate);
            string s1Date = BelviVanImportHelper.GetDate(s50JournalDate);
            try
            {
                // SingleOrDefault throws if two journals match. That exception is caught below and
                // turned into a validation error.
                Journal s1Journal = Entity.business.journals?
                            .SingleOrDefault(x => x.id == s1JourId && x.date == s1Date); // get coresponding object.

                S50Journal s50Journal = ExportGlobals.S50Journals?.SingleOrDefault(x => x.Id.ToString() == s50JournalId && x.Date == s50JournalDate);

                // A null entry with hasCOGS still true means extraction failed and raises a
                // validation error. hasCOGS false means every line cancelled out, so the method
                // returns quietly. An exception thrown inside the try is caught by the catch
                // below, which logs it and throws again with the same message.
                bool hasCOGS = true;
                Journal je = ExtractCOGSJournalEntry(data, s1Journal, s50Journal, out hasCOGS);
                if (je == null)
                {
                    if (hasCOGS)
                    {
                        ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract COGS journal entry information");
                    }
                    return;
                }

                // Only a non-null entry reaches this point. It is validated and queued for
                // SaveEntity.
                Validate(je, data.GetIdentifiableInfo(), true, true);
                if (je != null)
                {
                    _journalList.Add(je);
                }
            }
            catch (Exception e)
            {
                Status.Debug(this, e.Message);
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract COGS journal entry information");
            }

        }

        private Journal ExtractCOGSJournalEntry(InvoiceBase data, Journal s1Journal, S50Journal s50Journal, out bool hasCOGS)
        {
            hasCOGS = true;
            // s1Journal is used only as an existence check: without the converted target journal,
            // nothing is built.
            if (data == null || s1Journal == null || s50Journal == null)
            {
                return null;
            }

            // Later edits apply to the Clone result. The " - COGS" reference suffix labels the
            // extracted entry.
            S50Journal journalEntry = s50Journal.Clone() as S50Journal;
            journalEntry.Reference = journalEntry.Reference + " - COGS";
            ConsolidateJournalLines(ref journalEntry);

            //Remove gst sales lines as they will be accrueded when we create an invoice
            List<string> accountsToBeRemoved = new List<string>();
            // Collects the sales-tax tracking accounts of every tax authority on each line's tax
            // code, matching only the code and authority revision ranges that cover the line's tax
            // revision. Their lines are then dropped because the invoice carries that tax.
            foreach (InvoiceLineItemBase lineItem in data.LineItems)
            {
                if (!string.IsNullOrWhiteSpace(lineItem.TaxCodeId) && !string.IsNullOrWhiteSpace(lineItem.TaxRevision))
                {
                    var taxCode = Global.CompanyTaxList.SingleOrDefault(x => x.TaxCodeId.ToString() == lineItem.TaxCodeId && ConvertHelper.IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                    if (taxCode != null)
                    {
                        foreach (var taxDetail in taxCode.TaxDetails)
                        {
                            var taxAuthority = Global.TaxAuthorityList.FirstOrDefault(x => x.Id == taxDetail.TaxAuthId && ConvertHelper.IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                            if (taxAuthority != null && !accountsToBeRemoved.Contains(taxAuthority.AccountTrackTaxOnSales))
                            {
                                accountsToBeRemoved.Add(taxAuthority.AccountTrackTaxOnSales);
                            }
                        }
                    }
                }
            }


            foreach (string taxAccount in accountsToBeRemoved)
            {
                journalEntry.JournalLines.RemoveAll(x => x.AccountID.ToString() == taxAccount);
            }

            var categoryHelper = new AccountCategoryMappingHelper();
            // Drops receivable, receivable deposits and prepaid, the UGS account, and any
            // LIABILITY, EQUITY or REVENUE account. Lines in other groups, such as ASSET and
            // EXPENSE, remain.
            journalEntry.JournalLines.RemoveAll(x => x.AccountID == ExportGlobals.S50LinkedAccount.DefaultAccountReceivable
            || x.AccountID == ExportGlobals.S50LinkedAccount.DefaultReceivableDepositsAndPrepaid
            || x.AccountID.ToString() == data.UGSAccountId
            || categoryHelper.GetS50AccountGroup(x.AccountID) == "LIABILITY"
            || categoryHelper.GetS50AccountGroup(x.AccountID) == "EQUITY"
            || categoryHelper.GetS50AccountGroup(x.AccountID) == "REVENUE");

            //Remove original transaction
            // set bankaccout from journalEntries which is live, not the migrated Sage50 data
            var journalLine = journalEntry.JournalLines.SingleOrDefault(x => x.AccountID.ToString() == data.BankAccountNo);
            // The net cash on the bank line is removed, using data.BankAccountNo, which AddReceipt
            // may have filled in. For example, invoice 500, prepaid 100 and discount 2 subtract
            // 398.
            if (journalLine != null)
            {
                journalLine.Amount -= (data.InvoiceAmount - data.PrepaidAmount - data.DiscAmount);
            }

            Dictionary<string, decimal> lineItemAccountTotalDict = new Dictionary<string, decimal>();
            //Add costing transactions
            foreach (InvoiceLineItemBase lineItem in data.LineItems)
            {
                // Lines with TransFrom 5 are skipped. That is the value VerifyDeliveryOrder uses
                // to find delivery-order lines, which it handles in its own journal.
                if (lineItem.TransFrom == 5)
                {
                    continue;
                }
                // Revenue is the amount, except on freight lines, which use the total less tax.
                decimal amount = lineItem.Revenue;
                if (lineItem.IsFrieght)
                {
                    amount = lineItem.TotalLineAmount - lineItem.TaxAmount;
                }
                if (amount == 0)
                {
                    continue;
                }
                // An amount on an account that already has a line is added to that line.
                // SingleOrDefault throws if two lines share the account, and the caller turns that
                // into a validation error.
                var existingLineItem = journalEntry.JournalLines.SingleOrDefault(x => x.AccountID.ToString() == lineItem.AccountNo);
                if (existingLineItem != null)
                {
                    existingLineItem.Amount += amount;
                    continue;
                }
                else if (amount != 0 && !string.IsNullOrWhiteSpace(lineItem.AccountNo))
                {
                    // Amounts for ASSET or EXPENSE accounts without a line are totalled per
                    // account and added only if the entry is still unbalanced later. long.Parse
                    // throws on a non-numeric account.
                    var acctCategory = categoryHelper.GetS50AccountGroup(long.Parse(lineItem.AccountNo));
                    if (acctCategory == "ASSET" || acctCategory == "EXPENSE")
                    {
                        var accNo = lineItem.AccountNo;
                        if (!lineItemAccountTotalDict.Keys.Contains(accNo))
                        {
                            lineItemAccountTotalDict.Add(accNo, 0);
                        }
                        lineItemAccountTotalDict[accNo] += amount;
                    }
                }
            }
            //clean up the line where the debit and credit accounts are the same, which will result in 0 amount in the journal
            journalEntry.JournalLines.RemoveAll(x => x.Amount == 0);

            if (journalEntry.JournalLines.Count == 0)
            {
                // When nothing remains there is no cost to post, so hasCOGS is false and the
                // caller returns without an error.
                hasCOGS = false;
                return null;
            }

            //If the debit and credit accounts are the same in multiple lines, check if the total amount adds up to 0
            if (journalEntry.JournalLines.Sum(x => x.Amount) != 0)
            {
                // To balance, a line equal to the prepaid amount is removed first. Otherwise the
                // prepaid amount is added to the single ASSET line. Returns null when there is no
                // such line, and throws when there are several.
                journalLine = journalEntry.JournalLines.SingleOrDefault(x => x.Amount == data.PrepaidAmount);
                if (journalLine != null)
                {
                    journalEntry.JournalLines.Remove(journalLine);
                }
                else
                {
                    journalLine = journalEntry.JournalLines.SingleOrDefault(x => categoryHelper.GetS50AccountGroup(x.AccountID) == "ASSET");
                    if (journalLine == null)
                    {
                        return null;
                    }
                    journalLine.Amount += data.PrepaidAmount;
                }
                // As a last step, the per-account totals gathered above are appended as new lines.
                if (journalEntry.JournalLines.Sum(x => x.Amount) != 0)
                {
                    foreach (KeyValuePair<string, decimal> entry in lineItemAccountTotalDict)
                    {
                        S50JournalLine line = new S50JournalLine();
                        line.AccountID = entry.Key.ToInt();
                        line.Amount = entry.Value;
                        journalEntry.JournalLines.Add(line);
                    }
                }
                if (journalEntry.JournalLines.Sum(x => x.Amount) != 0)
                {
                    // An entry still unbalanced is rejected. Because hasCOGS is true, the caller
                    // raises a validation error.
                    return null;
                }
            }

            // The edited journal is mapped to the XML journal type and converted through
            // ImportJournal. "_COGS" is appended to the resulting id.
            V50Journal s50Journal2 = new V50Journal();
            s50Journal2.MapRecord(journalEntry);
            Journal je = new ImportJournal().ConvertJournal(s50Journal2);
            je.id += "_COGS";
            return je;
        }

        #endregion


        /// <summary>
        /// Create Journal entry for S1Sales Invoice if it has fieght 
        /// For which need to know if the Sales invoice has Fieght Line or not
        /// Fetch the Ledger account id for Fieght Amount
        /// Create Journal Entries.
        /// </summary>
        /// <param name="data"></param>
        private void VerifyDeliveryOrder(InvoiceBase data)
        {
            // Requires a UGS account and a non-zero amount. Only records with a non-zero line
            // whose TransFrom is 5 continue.
            if (string.IsNullOrEmpty(data.UGSAccountId) || (data.InvoiceAmount == 0))
            {
                return;
            }
            //Verification only required
            bool hasDeliveryOrder = data.LineItems.Any(x => x.TransFrom == 5 && x.TotalLineAmount != 0);
            if (!hasDeliveryOrder)
            {
                return;
            }
            // get gain or loss account transation from S1 entities
            string s50JournalId = data.JournalId.ToString();
            DateTime s50JournalDate = data.JournalDate;
            string s1JourId = BelviVanImportHelper.GetJournalId(s50JournalId, s50JournalDate);
            string s1Date = BelviVanImportHelper.GetDate(s50JournalDate);
            try
            {
                // As in VerifyInventoryCOGS, duplicate matches throw and are turned into a
                // validation error.
                Journal s1Journal = Entity.business.journals?
                            .SingleOrDefault(x => x.id == s1JourId && x.date == s1Date); // get coresponding object.

                S50Journal s50Journal = ExportGlobals.S50Journals?.SingleOrDefault(x => x.Id.ToString() == s50JournalId && x.Date == s50JournalDate);

                Journal je = ExtractDeliveryOrderJournalEntry(data, s1Journal, s50Journal);
                if (je == null)
                {
                    // hasDeliveryOrder is true whenever this point is reached, so a null entry
                    // raises the validation error. That exception is then caught and raised again
                    // by the catch below.
                    if (hasDeliveryOrder)
                    {
                        ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract DO journal entry information");
                    }
                    return;
                }

                Validate(je, data.GetIdentifiableInfo(), true, true);
                if (je != null)
                {
                    _journalList.Add(je);
                }
            }
            catch (Exception e)
            {
                Status.Debug(this, e.Message);
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), "Unable to extract DO journal entry information");
            }

        }

        private Journal ExtractDeliveryOrderJournalEntry(InvoiceBase data, Journal s1Journal, S50Journal s50Journal)
        {
            if (data == null || s1Journal == null || s50Journal == null)
            {
                return null;
            }

            // Later edits apply to the Clone result, and the reference gets " - DO".
            S50Journal journalEntry = s50Journal.Clone() as S50Journal;
            journalEntry.Reference = journalEntry.Reference + " - DO";

            string feightRevAccount = string.Empty; // Original feight revenue account
            var DebitAccountTotalAmount = 0.00m;

            // Keeps only the lines on the UGS account and on the delivery-order gain and loss
            // account.
            journalEntry.JournalLines.RemoveAll(x => x.AccountID.ToString() != data.UGSAccountId
            && x.AccountID.ToString() != Global.LinkedAccounts.DeliveryOrderGainLossAccount);

            foreach (InvoiceLineItemBase lineItem in data.LineItems)
            {
                // if it is frieght line.
                if (lineItem.IsFrieght && lineItem.TotalLineAmount > 0)
                {
                    // The freight revenue account comes from a positive freight line. If several
                    // exist, the last one wins, and freight lines never add journal lines
                    // themselves.
                    feightRevAccount = lineItem.AccountNo;
                    continue;
                }
                else if (lineItem.TotalLineAmount == 0 || lineItem.TransFrom != 5)
                    continue;

                S50JournalLine newLine = new S50JournalLine();
                newLine.AccountID = long.Parse(lineItem.AccountNo);
                // Each delivery-order line adds its net amount, total less tax, with the sign
                // chosen by GetJournalAmountByAccountType for that account.
                newLine.Amount = S50EnumHelper.GetJournalAmountByAccountType(newLine.AccountID, lineItem.TotalLineAmount - lineItem.TaxAmount);
                journalEntry.JournalLines.Add(newLine);
            }

            ConsolidateJournalLines(ref journalEntry);

            if (!string.IsNullOrEmpty(feightRevAccount))
            {
                foreach (S50JournalLine line in journalEntry.JournalLines)
                {
                    // Sums the lines with the same account-type sign rule, giving the amount that
                    // the freight revenue account must take.
                    DebitAccountTotalAmount += S50EnumHelper.GetJournalAmountByAccountType(line.AccountID, line.Amount);
                }

                if (DebitAccountTotalAmount != 0)
                {
                    // add line to offset all invoice lines and delivery order fee line.
                    S50JournalLine lineOffsetFeight = new S50JournalLine();
                    lineOffsetFeight.AccountID = long.Parse(feightRevAccount);
                    // The offset line carries the negated total on the freight revenue account. A
                    // zero total adds no line.
                    lineOffsetFeight.Amount = S50EnumHelper.GetJournalAmountByAccountType(lineOffsetFeight.AccountID, -DebitAccountTotalAmount);
                    journalEntry.JournalLines.Add(lineOffsetFeight);
                }
            }
            // Converted like the COGS entry, with "_DO" appended to the id.
            V50Journal s50Journal2 = new V50Journal();
            s50Journal2.MapRecord(journalEntry);
            Journal je = new ImportJournal().ConvertJournal(s50Journal2);
            je.id += "_DO";
            return je;
        }

        private SalesArtefactLine CheckRoundOffError(String reference, SalesArtefactLine invoice_line, int lineNum)
        {
            SalesArtefactLine roundOffAdjLine = null;
            // Modify runs first so the round-off check sees the adjusted line.
            Modify(invoice_line, reference);
            // Check if there is missing penny
            decimal round_off_amount = BelviVanImportHelper.CalculateTotalAmountRoundOff(invoice_line.quantity, invoice_line.unit_price, invoice_line.tax_amount, invoice_line.total_amount, invoice_line.discount_amount);
            if (round_off_amount != 0)
            {
                // The difference is added to the line, and a companion line of the opposite amount
                // keeps the document total unchanged. For example, 0.01 gives the line +0.01 and
                // the companion -0.01.
                invoice_line.total_amount += round_off_amount;

                roundOffAdjLine = new SalesArtefactLine();
                var lineDesc = invoice_line.description;
                if (string.IsNullOrWhiteSpace(lineDesc))
                {
                    // With no description, the companion line is labelled "L" plus the source line
                    // number.
                    lineDesc = "L" + lineNum;
                }
                roundOffAdjLine.description = ResourceUtil.GetString("JSON_RoundOffAdjLine") + lineDesc;
                // The companion id is derived from the line id with "adj", and it shares the
                // line's ledger account and tax code.
                roundOffAdjLine.id = ConvertHelper.GetTaxAdjustmentId(invoice_line.id, "adj");
                roundOffAdjLine.ledger_account_id = invoice_line.ledger_account_id;
                roundOffAdjLine.tax_rate_id = invoice_line.tax_rate_id;
                roundOffAdjLine.quantity = 1;
                roundOffAdjLine.tax_amount = 0;
                roundOffAdjLine.unit_price = roundOffAdjLine.total_amount = -round_off_amount;
            }

            return roundOffAdjLine;
        }

        private bool CreatePrepaymentReceipt(InvoiceBase data, SalesInvoice invoice)
        {
            // Without a prepayment line, no allocation is made and the method returns false.
            if (data?.PrepaymentLineItem == null)
            {
                return false;
            }
            // The allocation has two artefacts that net to zero. The invoice takes the prepaid
            // amount and the paying artefact takes its negation, so 100 prepaid gives +100 and
            // -100.
            var allocation = CreateContactAllocation(data);
            var allocationLineNo = 1;
            var allocatedArtefactPayment = new AllocatedArtefact();
            allocatedArtefactPayment.id = ConvertHelper.GetAllocationLineId(allocation.id, (allocationLineNo++).ToString());
            allocatedArtefactPayment.artefact_type = "SALES_INVOICE";
            allocatedArtefactPayment.artefact_id = invoice.id;
            allocatedArtefactPayment.amount = data.PrepaidAmount;
            allocation.allocated_artefacts.Add(allocatedArtefactPayment);

            string paymentId = ConvertHelper.GetCustomerContactPrepaymentId(data.PrepaymentLineItem.InvoiceNo, data.VendorCustomerId.ToString());
            string paymentType = "CONTACT_PAYMENT";
            // Only payments already stored in Entity are searched. When there are none, or no id
            // matches, the null-coalescing falls to true and the customer's opening balance is
            // used instead.
            if (!Entity.business.contact_payments?.Any(x => x.id == paymentId) ?? true)
            {
                paymentId = ConvertHelper.GetCustomerOpeningBalanceId(data.VendorCustomerId.ToString());
                paymentType = "CUSTOMER_OPENING_BALANCE";
            }

            var allocatedArtefactRefund = new AllocatedArtefact();
            allocatedArtefactRefund.id = ConvertHelper.GetAllocationLineId(allocation.id, (allocationLineNo++).ToString());
            allocatedArtefactRefund.artefact_type = paymentType;
            allocatedArtefactRefund.artefact_id = paymentId;
            allocatedArtefactRefund.amount = -data.PrepaidAmount;
            allocation.allocated_artefacts.Add(allocatedArtefactRefund);

            allocation.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(allocation.allocated_artefacts);
            Validate(allocation, data.GetIdentifiableInfo(), true, true);
            _contactAllocationList.Add(allocation);
            return true;
        }

        // This is to reduce the unprocessed balance in case the prepayment is not removed from customer opening balance based on live data.
        private void CreateContactRefundForPrepayment(InvoiceBase data)
        {
            if (data?.PrepaymentLineItem == null)
            {
                return;
            }
            // Made when a credit note has a prepayment line. It is added straight to Entity rather
            // than _contactRefundList, so it is stored before SaveEntity runs.
            ContactRefund refund = new ContactRefund();

            refund.id = ConvertHelper.GetSalesReceiptRefundId(data.PrepaymentLineItem.InvoiceNo, data.VendorCustomerId.ToString());
            refund.date = BelviVanImportHelper.GetDate(data.JournalDate);
            // The bank account comes from data.BankAccountNo as is. There is no journal-entry
            // search here.
            refund.bank_account_id = ConvertHelper.GetBankAccountId(data.BankAccountNo);
            refund.reference = data.InvoiceNo.GetNonEmpty();
            // Sage50 doesn't have payment reference, use invoice reference instead
            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()))
            {
                refund.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            refund.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            refund.transaction_type_id = "CUSTOMER_REFUND";
            refund.contact_id = GetContactId(data);
            // The refund amount is the absolute prepaid amount, and its suspense entry is negated
            // as an outflow.
            refund.total_amount = Math.Abs(data.PrepaidAmount);

            string bankAccountId = ConvertHelper.ValidateBankAccount(Entity, refund.bank_account_id, data.GetIdentifiableInfo(), true);

            if (bankAccountId != refund.bank_account_id)
            {
                CreateSuspenseBankAccountJournalEntry(refund.bank_account_id, -(decimal)refund.total_amount, refund.reference, data.JournalId, data.JournalDate);
                refund.bank_account_id = bankAccountId;
            }

            Validate(refund, data.GetIdentifiableInfo(), true, true);
            ConvertHelper.AddContactRefund(Entity, refund);
        }

        private ContactAllocation CreateContactAllocation(InvoiceBase data)
        {
            ContactAllocation allocation = new ContactAllocation();
            if (Entity.business.contact_allocations == null)
            {
                Entity.business.contact_allocations = new List<ContactAllocation>();
            }
            // The id comes from the count of allocations stored in Entity plus one. Allocations
            // still in _contactAllocationList are not counted.
            allocation.id = ConvertHelper.GetContactAlloationId(Entity.business.contact_allocations.Count + 1);
            allocation.contact_id = GetContactId(data);
            allocation.transaction_type_id = "CUSTOMER_ALLOCATION";
            allocation.date = BelviVanImportHelper.GetDate(data.JournalDate);
            allocation.allocated_artefacts = new List<AllocatedArtefact>();
            return allocation;
        }

        protected override ContactOpeningBalances GetContactOpeningBalance(InvoiceBase invoice)
        {
            string contactId = GetVerifyCustomerId(invoice.VendorCustomerId.ToString());
            // SingleOrDefault throws if the customer has two opening balances. A missing balance
            // logs an error and returns null to the caller.
            ContactOpeningBalances balance = Entity.business.customer_opening_balances.SingleOrDefault(x => x.contact_id == contactId);
            if (balance == null)
            {
                Status.Error(StatusArea.Converting, String.Format(ResourceUtil.GetString("Message_OpeningBalanceError"), invoice.GetIdentifiableInfo()));
            }
            return balance;
        }

        protected override string GetContactId(string venCusId)
        {
            // Customer ids go through GetVerifyCustomerId, so sales documents always resolve to
            // customer contacts.
            return GetVerifyCustomerId(venCusId);
        }

        protected override string GetContactAllocationTransactionType()
        {
            // This and the two overrides below give the base class the customer-side type strings
            // for allocations, invoices and credit notes.
            return "CUSTOMER_ALLOCATION";
        }

        protected override string GetInvoiceArtefactType()
        {
            return "SALES_INVOICE";
        }

        protected override string GetCreditNoteArtefactType()
        {
            return "SALES_CREDIT_NOTE";
        }

        #endregion
    }
}
