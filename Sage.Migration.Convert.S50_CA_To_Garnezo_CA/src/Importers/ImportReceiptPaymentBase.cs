using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Journal = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal;
using JournalLine = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.JournalLine;

/// <summary>
/// The <see cref="Importers"/> namespace define all importers which import data from Sage 50 1.x to BelviVan Canada  
/// </summary>
namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    /// <summary>
    /// Import base class of AR/AP Receipt/Payment
    /// </summary>
    public abstract class ImportReceiptPaymentBase : ImportEntityBase 
    {
        /// <summary>
        /// Dictionary of contact payment's remaining amount key: contact payment id value: remaining amount
        /// It's used for ensuring the sufficient amount of contact payment being used for allocation 
        /// </summary>
        protected Dictionary<string, decimal> _contactPaymentRemainingAmount = new Dictionary<string, decimal>();
        /// <summary>
        /// Dictionary of invoice/credit note's total allocated amount key: invoice/credit note id value: total allocated amount
        /// </summary>
        protected Dictionary<string, decimal> _invoiceCreditNoteAllocatedAmount = new Dictionary<string, decimal>();
        /// <summary>
        /// List of contact payment
        /// </summary>
        protected List<ContactPayment> _contactPaymentList;
        /// <summary>
        /// List of contact refund
        /// </summary>
        protected List<ContactRefund> _contactRefundList;
		private List<Journal> _journalList;
        
        /// <summary>
        /// Determines if the entity is Customer (AR) or Vendor (AP) entity.
        /// </summary>
        protected abstract bool IsAR { get; }
        
        /// <summary>
        /// Retruns S1 'ContactOpeningBalance' entity list
        /// </summary>
        protected abstract IList<ContactOpeningBalances> GetContactOpeningBalancesEntity();
        /// <summary>
        /// Discount credit note or payment for invoice
        /// </summary>
        /// <param name="data">Receipt/payment details</param>
        /// <param name="discountLine">Discount line</param>
        protected abstract void CreateInvoiceForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine);
        /// <summary>
        /// Discount invoice or receipt for credit note
        /// </summary>
        /// <param name="data">Receipt/payment details</param>
        /// <param name="discountLine">Discount line</param>
        protected abstract void CreateCreditNoteForDiscount(ReceiptPaymentBase data, ReceiptPaymentLineItem discountLine);
        /// <summary>
        /// Returns S1 Contact id
        /// </summary>
        /// <param name="venCusId">S50 Contact id</param>
        protected abstract string GetContactId(string venCusId);
        /// <summary>
        /// Returns S1 Invoice id
        /// </summary>
        /// <param name="invoiceNo">S50 invoice number</param>
        /// <param name="venCusId">S50 Contact id</param>
        protected abstract string GetInvoiceId(string invoiceNo, string venCusId);
        /// <summary>
        /// Returns S1 Credit note id
        /// </summary>
        /// <param name="creditNoteNo">S50 credit note number</param>
        /// <param name="venCusId">S50 Contact id</param>
        protected abstract string GetCreditNoteId(string creditNoteNo, string venCusId);
        /// <summary>
        /// Returns S1 Opening balance id
        /// </summary>
        /// <param name="venCusId">S50 Contact id</param>
        protected abstract string GetOpeningBalanceId(string venCusId);
        /// <summary>
        /// Returns S1 Contact Payment id
        /// </summary>
        /// <param name="data">Receipt/payment details</param>
        protected abstract string GetContactPaymentId(ReceiptPaymentBase data);
        /// <summary>
        /// Returns S1 Contact Refund id
        /// </summary>
        /// <param name="data">Receipt/payment details</param>
        protected abstract string GetContactRefundId(ReceiptPaymentBase data);
        /// <summary>
        /// Returns S1 Contact Payment transaction type
        /// </summary>
        protected abstract string GetContactPaymentTransactionType();
        /// <summary>
        /// Returns S1 Contact Refund transaction type
        /// </summary>
        protected abstract string GetContactRefundTransactionType();
        /// <summary>
        /// Returns S1 Contact Allocation transaction type
        /// </summary>
        protected abstract string GetContactAllocationTransactionType();
        /// <summary>
        /// Returns S1 artefact type for opening balance
        /// </summary>
        protected abstract string GetOpeningBalanceArtefactType();
        /// <summary>
        /// Returns S1 artefact type for invoice
        /// </summary>
        protected abstract string GetInvoiceArtefactType();
        /// <summary>
        /// Returns S1 artefact type for credit note
        /// </summary>
        protected abstract string GetCreditNoteArtefactType();
        /// <summary>
        /// Returns S1 invoice total amount by invoice id
        /// </summary>
        /// <param name="id">S1 invoice id</param>
        protected abstract decimal? GetInvoiceTotalAmount(string id);
        /// <summary>
        /// Returns S1 credit note total amount by invoice id
        /// </summary>
        /// <param name="id">S1 credit note id</param>
        protected abstract decimal? GetCreditNoteTotalAmount(string id);
        /// <summary>
        /// Returns if the invoice or credit note has at least 1 credit note or invoice
        /// </summary>
        /// <param name="isCreditNote">If it's a credit note</param>
        /// <param name="headerId">Id</param>
        protected abstract bool? HasInvoiceCreditNote(bool isCreditNote, string headerId);

		/// <summary>
		/// Receipt and payment transactions are never discarded.
		/// </summary>
		protected override bool CanDiscardTransaction { get { return false; } }

		/// <summary>
		/// Clean the entities list 
		/// </summary>
		protected override void ResetEntities()
        {
            // Lists are recreated for each entity. The remaining-amount dictionaries are not
            // cleared, so they carry over between receipts.
            _contactPaymentList = new List<ContactPayment>();
            _contactRefundList = new List<ContactRefund>();
			_journalList = new List<Journal>();
		}
        /// <summary>
        /// Checks whether the source entity is valid
        /// </summary>
        /// <param name="source">Source entity to be checked</param>
        protected override void VerifyPreCondition(ISourceEntity source)
        {
            ReceiptPaymentBase data = source as ReceiptPaymentBase;
            if (data == null)
            {
                return;
            }

            if (data.UseMultiCurrency)
            {
                // Multi-currency and cash-basis sources are rejected before processing.
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), ResourceUtil.GetString("Message_NotSupported_MultiCurrency"));
            }

            if (data.IsCashBasisAccounting)
            {
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), ResourceUtil.GetString("Message_NotSupported_CashBasis"));
            }
        }

        /// <summary>
        /// Processes the source entity.
        /// </summary>
        /// <param name="source">Source entity to be processed</param>
        /// <returns>Returns false if the source entity is NOT for current entity, otherwise returns the value returned by <see cref="ProcessReceiptPayment" /></returns>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            ReceiptPaymentBase data = source as ReceiptPaymentBase;
            if (data == null)
            {
                return false;
            }

            return ProcessReceiptPayment(data);
        }

        /// <summary>
        /// Saves the ImportEntityBase.Entity to Garnezo database
        /// </summary>
        /// <param name="source">Source entity to be saved</param>
        protected override void SaveEntity(ISourceEntity source)
        {
            if (_contactPaymentList != null)
            {
                foreach (ContactPayment contactPayment in _contactPaymentList)
                {
                    Entity.AddContactPayment(contactPayment);
                }
            }

            if (_contactRefundList != null)
            {
                foreach (ContactRefund contactRefund in _contactRefundList)
                {
                    Entity.AddContactRefund(contactRefund);
                }
            }
			
			if (_journalList != null)
            {
                foreach (Journal journal in _journalList)
                {
                    Entity.AddJournalEntry(journal);
                }
            }
		}
		/// <summary>
		/// Offset entity by opposing leger
		/// </summary>
		/// <param name="source">Source entity to be processed</param>
		/// <param name="importJournalEntryOnly">If only import jouranl entries</param>
		protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
		{
			// The cast gives null for other source types, and OffsetDuplicatedBalances then
			// dereferences it unless only journal entries are imported.
			OffsetDuplicatedBalances(source as ReceiptPaymentBase, importJournalEntryOnly);
		}

		/// <summary>
		/// Process the S50 AR/AP Receipt/Payment entity
		/// </summary>
		/// <param name="data">S50 AR/AP Receipt/Payment</param>
		/// <returns>Returns flag indicates whether continues with the importing</returns>
		protected bool ProcessReceiptPayment(ReceiptPaymentBase data)
        {
            // Receipts without line items are not imported.
            if (data.LineItems == null)
            {
                return false;
            }

            // Only process online fee if there is an online fee
            if (data.OnlineFee != 0)
            {
                ProcessOnlinePaymentFee(data);
            }

            // The fee journal is queued before the payment is built, so it lands in the same save.
            return HandleReceiptPaymentWithContactPaymentAndRefund(data, data.LineItems);
        }

		/// <summary>
		/// Offsets duplicated opening balance of contact debit or credit ending balance for Receipt/Payment 
		/// when S50 receipt/payment validates an invoice to change opening balance to ending balance
		/// </summary>
		/// <param name="data">Source entity</param>
		/// <param name="importJournalEntryOnly">If only import journal entry</param>
		protected virtual void OffsetDuplicatedBalances(ReceiptPaymentBase data, bool importJournalEntryOnly)
        {
			if (importJournalEntryOnly)
            {
                return;
            }

            // The source journal entry is removed, and the receipt total plus any journal-type
            // discount lines are added back to the contact opening balance. This undoes the amount
            // already counted in the ending balance.
            BelviVanImportHelper.RemoveJournalEntry(Entity, data.JournalId, data.Date);

            string contactId = GetContactId(data);
			// Single throws if the contact has no opening balance record, or more than one.
			var contact = GetContactOpeningBalancesEntity().Single(x => x.contact_id == contactId);

			BelviVanImportHelper.IncreaseContactOpeningBalance(contact, data.Total);

			var discountLines = data.LineItems
				?.Where(x => x.DetailTransType == S50TranType.DISCOUNT.ToString())
				.ToList();

			// Throws if LineItems is null, because the null-conditional leaves discountLines null.
			foreach (var discountLine in discountLines)
			{
				BelviVanImportHelper.IncreaseContactOpeningBalance(contact, discountLine.ReceiptPaymentAmount);
			}
		}


        /// <summary>
        /// Returns the contact id
        /// </summary>
        protected string GetContactId(ReceiptPaymentBase data)
        {
            return GetContactId(data.VendorCustomerId.ToString());
        }


        /// <summary>
        /// Fills a new contact payment
        /// </summary>
        /// <param name="data">The data to be migrated</param>
        protected ContactPayment CreateContactPayment(ReceiptPaymentBase data)
        {
			ContactPayment contactPayment = new ContactPayment();
			contactPayment.id = GetContactPaymentId(data);
			contactPayment.date = BelviVanImportHelper.GetDate(data.Date);

			string bankAccountId = data.BankAccountNo;
			// A missing or "0" bank account is looked up from the converted journal entries. The
			// result is also written back to data, so the refund built next reuses it.
			if (string.IsNullOrWhiteSpace(bankAccountId) || bankAccountId == "0")
			{
				// Try find bank acc from JEs
				bankAccountId = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.Total);
				// If a credit card receipt still has no bank account, the journal is searched for
				// a bank-and-fee split. A fee journal is queued only when both accounts are found.
				if (string.IsNullOrEmpty(bankAccountId) && data.PaymentMethod == S50ReceiptPaymentPaymentType.CREDITCARD)
				{
					// Try find bank acc from JEs, and find fee amount from JEs
					string feeAccountId;
					decimal fee;
					bankAccountId = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.Total, out feeAccountId, out fee);

					if (!string.IsNullOrEmpty(bankAccountId) && !string.IsNullOrEmpty(feeAccountId))
					{
						Journal journal = ConvertHelper.CreateCreditCardFeeJE(data.ReceiptPaymentNo, data.JournalId, data.Date, bankAccountId, feeAccountId, fee);
						Validate(journal, data.GetIdentifiableInfo());

						_journalList.Add(journal);
					}
				}
			}

			contactPayment.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountId);
			contactPayment.reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.ReceiptPaymentNo.GetNonEmpty();

			if (data.PaymentMethod.ToString().UsePaymentMethodReference() &&
				!string.IsNullOrWhiteSpace(data.PaymentMethodReference))
			{
				contactPayment.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
			}

			contactPayment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
			contactPayment.transaction_type_id = GetContactPaymentTransactionType();
			contactPayment.contact_id = GetContactId(data);
			// Totals start at zero and are built up from the line items by
			// HandleReceiptPaymentWithContactPaymentAndRefund.
			contactPayment.total_amount = 0;

			return contactPayment;
        }

        /// <summary>
        ///  Fills a new contact refund
        /// </summary>
        /// <param name="data">The <see cref="ReceiptPaymentBase"/> instance</param>
        protected ContactRefund CreateContactRefund(ReceiptPaymentBase data)
        {
            ContactRefund contactRefund = new ContactRefund();
            contactRefund.id = GetContactRefundId(data);
            contactRefund.date = BelviVanImportHelper.GetDate(data.Date);

            string bankAccountId = data.BankAccountNo;
            if (string.IsNullOrWhiteSpace(bankAccountId) || bankAccountId == "0")
            {
                // Try find bank acc from JEs
                bankAccountId = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.Total);
            }

            contactRefund.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountId);
            contactRefund.reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.ReceiptPaymentNo.GetNonEmpty();

            if (data.PaymentMethod.ToString().UsePaymentMethodReference() &&
                !string.IsNullOrWhiteSpace(data.PaymentMethodReference))
            {
                contactRefund.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            contactRefund.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            contactRefund.transaction_type_id = GetContactRefundTransactionType();
            contactRefund.contact_id = GetContactId(data);
            contactRefund.total_amount = 0;
            contactRefund.allocated_artefacts = new List<AllocatedArtefactRefund>();

            return contactRefund;
        }

		/// <summary>
		/// Process receipt payment and handle contact payment and contact refund
		/// </summary>
		/// <param name="data">Receipt payment data</param>
		/// <param name="lineItems">Receipt payment line items</param>
		protected bool HandleReceiptPaymentWithContactPaymentAndRefund(ReceiptPaymentBase data, List<ReceiptPaymentLineItem> lineItems)
        {
            ContactPayment contactPayment = CreateContactPayment(data);
            ContactRefund contactRefund = CreateContactRefund(data);
            // Discount lines attached to invoices. Each one is removed once it has been used, so
            // only unused lines are left for HandelRemainingDiscountLines.
            var discountLines = lineItems.Where(x =>
                   x.HeaderTransType == S50TranType.INVOICE.ToString()
                && x.DetailTransType == S50TranType.DISCOUNT.ToString())
                .ToList();
            var first = 1;
            decimal paymentUsed = 0;
            decimal refundUsed = 0;
            decimal contactPaymentRemainingAmount = 0;
            foreach (var lineItem in lineItems)
            {
                // Zero lines add nothing to any total or allocation.
                if (lineItem.ReceiptPaymentAmount == decimal.Zero)
                {
                    continue;
                }

                #region Refund against payment
                // A prepayment line that applies another prepayment only raises the payment total
                // and adds its source to the reference. No allocation is made.
                if (lineItem.DetailTransType != S50TranType.DISCOUNT.ToString()
                    && lineItem.HeaderTransType == S50TranType.DEPOSIT.ToString()
                    && lineItem.DetailTransType == S50TranType.DEPOSIT.ToString())
                {
                    contactPayment.total_amount += lineItem.ReceiptPaymentAmount;
                    // refundAmount is negative, deduct them from total_amount
                    contactPayment.reference += ConvertHelper.GetSuffixWithComma(lineItem.ReceiptPaymentSource);
                    continue;
                }
                #endregion

                // Process Discount. We're only consider the discount when
                // Processing 'Document Reporting - Check/Cheque'
                #region RP Discount
                #region Add invoice to contact's refund/payment
                else if (lineItem.HeaderTransType == S50TranType.DEPOSIT.ToString()
                    && lineItem.DetailTransType == S50TranType.PAYMENT_RECEIPT.ToString()
                    && lineItem.ReceiptPaymentAmount < decimal.Zero)
                {
                    // Total would be negative, so we use abs.
                    contactRefund.total_amount += Math.Abs(lineItem.ReceiptPaymentAmount);
                }
                #endregion

                #region Deal with discount where allocated against invoices
                else if (lineItem.HeaderTransType == S50TranType.INVOICE.ToString()
                    && lineItem.DetailTransType == S50TranType.PAYMENT_RECEIPT.ToString())
                {
                    // An invoice line that is negative with a negative amount owing is handled as
                    // a credit note. The flag is set on the line itself so GetArtefactType picks
                    // the credit note id and type.
                    if (!lineItem.IsHeaderCreditNote
                        && lineItem.ReceiptPaymentAmount < decimal.Zero
                        && lineItem.AmountOwg < decimal.Zero)
                    {
                        // It's an invoice plus negative amount owing,
                        // indicates that the invoice has been paid and a refund has been made.
                        lineItem.IsHeaderCreditNote = true;

                        // Convert negative refund amount to postive payment amount.
                        AllocatedArtefactRefund allocatedArtefactRefund = new AllocatedArtefactRefund();

                        // The counter is shared by payment and refund allocations, so allocation
                        // ids built from it are unique within this receipt.
                        allocatedArtefactRefund.id = ConvertHelper.GetAllocationLineId(contactRefund.id, (first++).ToString());

                        // Refund lines are negative in the source and refund allocations are
                        // positive, so the sign is flipped.
                        allocatedArtefactRefund.amount = -lineItem.ReceiptPaymentAmount;

                        allocatedArtefactRefund.artefact_type = GetArtefactType(lineItem, data.VendorCustomerId.ToString(), out string allocated_artefact_id, false, false);
                        allocatedArtefactRefund.artefact_id = allocated_artefact_id;

                        allocatedArtefactRefund.amount = VerifyArtefactAmount(allocatedArtefactRefund.artefact_id, allocatedArtefactRefund.artefact_type, allocatedArtefactRefund.amount.Value);

                        if (!string.IsNullOrEmpty(allocatedArtefactRefund.artefact_id)
                            && allocatedArtefactRefund.amount > 0)
                        {
                            contactRefund.allocated_artefacts.Add(allocatedArtefactRefund);
                            refundUsed += allocatedArtefactRefund.amount.Value;
                        }

                        contactRefund.total_amount += Math.Abs(lineItem.ReceiptPaymentAmount);
                    }
                    else if (lineItem.IsHeaderCreditNote)
                    {
                        if (lineItem.ReceiptPaymentAmount > decimal.Zero)
                        {
                            contactPayment.total_amount += lineItem.ReceiptPaymentAmount;
                        }
                        else
                        {
                            contactRefund.total_amount += Math.Abs(lineItem.ReceiptPaymentAmount);
                        }
                    }
                    else if (lineItem.ReceiptPaymentAmount < decimal.Zero)
                    {
                        contactRefund.total_amount += Math.Abs(lineItem.ReceiptPaymentAmount);
                    }
                    else
                    {
                        // Payment is established as AR
                        AllocatedArtefactPayment allocatedArtefactPayment = new AllocatedArtefactPayment();

                        allocatedArtefactPayment.id = ConvertHelper.GetAllocationLineId(contactPayment.id, (first++).ToString());

                        allocatedArtefactPayment.amount = lineItem.ReceiptPaymentAmount;

                        allocatedArtefactPayment.artefact_type = GetArtefactType(lineItem, data.VendorCustomerId.ToString(), out string allocated_artefact_id, false, true);
                        allocatedArtefactPayment.artefact_id = allocated_artefact_id;

                        allocatedArtefactPayment.amount = VerifyArtefactAmount(allocatedArtefactPayment.artefact_id, allocatedArtefactPayment.artefact_type, allocatedArtefactPayment.amount.Value);

                        // Unallocatable line: no artefact, nothing left on it, or a negative
                        // amount against an invoice. The amount still counts toward the payment
                        // total, and the matching discount becomes a stand-alone credit note, not
                        // a discount on the allocation.
                        if (string.IsNullOrEmpty(allocatedArtefactPayment.artefact_id)
                            || allocatedArtefactPayment.amount == 0
                            || (allocatedArtefactPayment.amount < 0 && allocatedArtefactPayment.artefact_type == GetInvoiceArtefactType()))
                        {
                            contactPayment.total_amount += lineItem.ReceiptPaymentAmount;
                            // SingleOrDefault throws if two discount lines share this invoice
                            // number.
                            var detail = discountLines.SingleOrDefault(x => x.InvoiceNo == lineItem.InvoiceNo);
                            if (detail != null && detail.ReceiptPaymentAmount > 0)
                            {
                                CreateCreditNoteForDiscount(data, detail);
                                discountLines.Remove(detail);
                            }
                            continue;
                        }

                        contactPayment.total_amount += lineItem.ReceiptPaymentAmount;

                        if (allocatedArtefactPayment.artefact_type == GetInvoiceArtefactType())
                        {
                            // Invoice allocations are tracked across receipts, so a later
                            // VerifyArtefactAmount caps each new allocation at the invoice's
                            // unpaid balance.
                            AddInvoiceCreditNoteAllocatedAmount(allocatedArtefactPayment.artefact_id, allocatedArtefactPayment.amount.Value);
                        }

                        var discounDetail = discountLines.SingleOrDefault(x => x.InvoiceNo == lineItem.InvoiceNo);
                        if (discounDetail != null && discounDetail.InvoiceNo == lineItem.InvoiceNo)
                        {
                            // The discount is capped the same way as the payment, and the cap is
                            // checked after the payment amount has been added. Example: invoice
                            // 100, payment 95, discount 10 gives a discount of 5 and a warning.
                            allocatedArtefactPayment.discount = VerifyArtefactAmount(allocatedArtefactPayment.artefact_id, allocatedArtefactPayment.artefact_type, discounDetail.ReceiptPaymentAmount);

                            if (allocatedArtefactPayment.artefact_type == GetInvoiceArtefactType())
                            {
                                AddInvoiceCreditNoteAllocatedAmount(allocatedArtefactPayment.artefact_id, allocatedArtefactPayment.discount.Value);
                            }

                            if (allocatedArtefactPayment.discount != discounDetail.ReceiptPaymentAmount)
                            {
                                Status.Warn(AreaConstants.Processing, $"{data.GetIdentifiableInfo()}: {string.Format(Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("Message_UnableAllocateDiscountAmount"), discounDetail.ReceiptPaymentAmount, allocatedArtefactPayment.discount)}");
                            }

                            // Removing the used discount line keeps HandelRemainingDiscountLines
                            // from posting it a second time.
                            discountLines.Remove(discounDetail);
                        }

                        if (contactPayment.allocated_artefacts == null)
                        {
                            contactPayment.allocated_artefacts = new List<AllocatedArtefactPayment>();
                        }

                        Validate(allocatedArtefactPayment, data.GetIdentifiableInfo());
                        contactPayment.allocated_artefacts.Add(allocatedArtefactPayment);
                        paymentUsed += allocatedArtefactPayment.amount.Value;
                    }
                }
                #endregion
                #endregion
            }

            #region handle remain discount
            HandelRemainingDiscountLines(data, discountLines);
            #endregion

            // Amount of the source total not yet placed on the payment or refund. Refunds were
            // stored as positive totals, so they are added back. Example: total 100, payment 80,
            // refund 10 gives 100 - 80 + 10 = 30, which then goes to the payment.
            decimal remainingTotalAmount = data.Total - contactPayment.total_amount.GetValueOrDefault() + contactRefund.total_amount.GetValueOrDefault();

            // remaining total is positive, add it to contact payment, otherwise to contact refund
            if (remainingTotalAmount > decimal.Zero)
            {
                contactPayment.total_amount += remainingTotalAmount;
            }
            else if (remainingTotalAmount < decimal.Zero)
            {
                contactRefund.total_amount += Math.Abs(remainingTotalAmount);
            }

            #region add contact payment
            // Totals are compared after rounding to cents, so a sub-cent remainder does not create
            // an empty payment.
            if (decimal.Round(contactPayment.total_amount.Value, 2, MidpointRounding.AwayFromZero) > decimal.Zero)
            {
                // Allocations are consolidated before validation and storage.
                contactPayment.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(contactPayment.allocated_artefacts);
                var validBankAcc = ConvertHelper.ValidateBankAccount(Entity, contactPayment.bank_account_id, data.GetIdentifiableInfo(), true);
                // The bank account failed validation and another account was returned. A journal
                // entry is posted against the original account, with sign set by AR or AP, and the
                // payment is moved to the returned account.
                if (validBankAcc != contactPayment.bank_account_id)
                {
                    var transactionAmount = IsAR ? contactPayment.total_amount.Value : -contactPayment.total_amount.Value;
                    CreateSuspenseBankAccountJournalEntry(contactPayment.bank_account_id, transactionAmount, contactPayment.reference, data.JournalId, data.Date);
                    contactPayment.bank_account_id = validBankAcc;
                }
                Validate(contactPayment, data.GetIdentifiableInfo());
                _contactPaymentList.Add(contactPayment);

                // Whatever part of the payment is not allocated here is recorded, so later refunds
                // for this contact can be allocated against it. Example: total 120 with 100
                // allocated leaves 20.
                contactPaymentRemainingAmount = contactPayment.total_amount.Value - paymentUsed;

                if (contactPaymentRemainingAmount > decimal.Zero)
                {
                    AddContactPaymentRemainingAmount(contactPayment.id, contactPaymentRemainingAmount);
                }
            }
            #endregion

            #region add contact refund
            if (decimal.Round(contactRefund.total_amount.Value, 2, MidpointRounding.AwayFromZero) > decimal.Zero)
            {
                decimal contactRefundRemainingAmount = contactRefund.total_amount.Value - refundUsed;

                // The loop ends when the remainder is placed. If no artefact is found, or the
                // verified amount is zero or a negative amount on an invoice, the loop stops and
                // the rest stays unallocated.
                while (contactRefundRemainingAmount > decimal.Zero)
                {
                    AllocatedArtefactRefund allocatedArtefactRefund = new AllocatedArtefactRefund();

                    allocatedArtefactRefund.id = ConvertHelper.GetAllocationLineId(contactRefund.id, (first++).ToString());

                    allocatedArtefactRefund.amount = contactRefundRemainingAmount;

                    // A dummy line with no header type skips the invoice branch, so the refund
                    // goes first to an open contact payment of this contact, then to the opening
                    // balance.
                    allocatedArtefactRefund.artefact_type = GetArtefactType(new ReceiptPaymentLineItem() { ReceiptPaymentAmount = contactRefundRemainingAmount }, data.VendorCustomerId.ToString(), out string allocated_artefact_id, true, true);
                    allocatedArtefactRefund.artefact_id = allocated_artefact_id;

                    allocatedArtefactRefund.amount = VerifyArtefactAmount(allocatedArtefactRefund.artefact_id, allocatedArtefactRefund.artefact_type, allocatedArtefactRefund.amount.Value);

                    if (!string.IsNullOrEmpty(allocatedArtefactRefund.artefact_id)
                        && allocatedArtefactRefund.amount != 0
                        && !(allocatedArtefactRefund.amount < 0 && allocatedArtefactRefund.artefact_type == GetInvoiceArtefactType()))
                    {
                        if (allocatedArtefactRefund.artefact_type == "CONTACT_PAYMENT")
                        {
                            // Allocating this refund uses up part of that contact payment, so its
                            // remaining balance goes down by the same amount.
                            AddContactPaymentRemainingAmount(allocatedArtefactRefund.artefact_id, -allocatedArtefactRefund.amount.Value);
                        }

                        if (contactRefund.allocated_artefacts == null)
                        {
                            contactRefund.allocated_artefacts = new List<AllocatedArtefactRefund>();
                        }

                        contactRefund.allocated_artefacts.Add(allocatedArtefactRefund);

                        contactRefundRemainingAmount -= allocatedArtefactRefund.amount.Value;
                    }
                    else
                    {
                        break;
                    }
                }

                // Refund allocations are consolidated only after the loop has finished.
                contactRefund.allocated_artefacts = ConvertHelper.ConsolidateAllocatedArtefacts(contactRefund.allocated_artefacts);

                var validBankAcc = ConvertHelper.ValidateBankAccount(Entity, contactRefund.bank_account_id, data.GetIdentifiableInfo(), true);
                if (validBankAcc != contactRefund.bank_account_id)
                {
                    // Refunds move money the other way from payments, so the sign is the reverse
                    // of the one used for contact payments.
                    var transactionAmount = IsAR ? -contactRefund.total_amount.Value : contactRefund.total_amount.Value;
                    CreateSuspenseBankAccountJournalEntry(contactRefund.bank_account_id, transactionAmount, contactRefund.reference, data.JournalId, data.Date);
                    contactRefund.bank_account_id = validBankAcc;
                }
                Validate(contactRefund, data.GetIdentifiableInfo());
                _contactRefundList.Add(contactRefund);
            }
            #endregion

            return true;
        }

        /// <summary>
        /// Add contact payment's remaining amount
        /// </summary>
        protected void AddContactPaymentRemainingAmount(string id, decimal amount)
        {
            if (!_contactPaymentRemainingAmount.ContainsKey(id))
            {
                _contactPaymentRemainingAmount.Add(id, 0);
            }

            _contactPaymentRemainingAmount[id] += amount;
        }

        /// <summary>
        /// Returns contact payment by contact payment id, if no matched payment return 0
        /// </summary>
        protected decimal GetContactPaymentRemainingAmount(string id)
        {
            return !_contactPaymentRemainingAmount.ContainsKey(id) ? 0 : _contactPaymentRemainingAmount[id];
        }

        /// <summary>
        /// Add invoice or credit not's total allocated amount
        /// </summary>
        protected void AddInvoiceCreditNoteAllocatedAmount(string id, decimal amount)
        {
            ConvertHelper.AddInvoiceCreditNoteAllocatedAmount(IsAR, id, amount);
        }

        /// <summary>
        /// Returns invoice or credit not's total allocated amount by invoice id, if no matched invoice return 0
        /// </summary>
        protected decimal GetInvoiceCreditNoteAllocatedAmount(string id)
        {
            return ConvertHelper.GetInvoiceCreditNoteAllocatedAmount(IsAR, id);
        }

        /// <summary>
        /// Returns artefact type
        /// </summary>
        /// <param name="lineItem">Receipt payment line item</param>
        /// <param name="venCusId">Contact id</param>
        /// <param name="artefactId">Artefact id</param>
        /// <param name="contactPaymentAllowed">If contact payment is being used as artefact, otherwise use ending balance, no artefact</param>
        /// <param name="openingBalanceAllowed">If opening balance is being used as artefact</param>
        protected string GetArtefactType(ReceiptPaymentLineItem lineItem, string venCusId, out string artefactId, bool contactPaymentAllowed, bool openingBalanceAllowed)
        {
            artefactId = string.Empty;
            string artefactType = string.Empty;
            // Non-invoice lines start with no artefact, so they go straight to the contact payment
            // or opening balance fallbacks.
            bool? hasArtefact = false;

            if (lineItem.HeaderTransType == S50TranType.INVOICE.ToString())
            {
                artefactId = lineItem.IsHeaderCreditNote ? GetCreditNoteId(lineItem.InvoiceNo, venCusId) : GetInvoiceId(lineItem.InvoiceNo, venCusId);

                artefactType = lineItem.IsHeaderCreditNote ? GetCreditNoteArtefactType() : GetInvoiceArtefactType();

                // Verify if a invoice or credit note(trading) has already allocated to artefact		
                hasArtefact = HasInvoiceCreditNote(lineItem.IsHeaderCreditNote, artefactId);
            }

            if (contactPaymentAllowed)
            {
                // A null answer is handled like "no trading document", so the search falls back to
                // a contact payment.
                if (hasArtefact == null || !hasArtefact.Value)
                {
                    // After successful convert, opening balance will change to ending balance(opening balance - contact payment)
                    artefactId = GetNextAvailableContactPaymentId(GetContactId(venCusId), lineItem.ReceiptPaymentAmount);
                    artefactType = "CONTACT_PAYMENT";
                    hasArtefact = !String.IsNullOrWhiteSpace(artefactId);
                }
            }

            if (openingBalanceAllowed)
            {
                if (hasArtefact == null || !hasArtefact.Value)
                {
                    artefactId = GetOpeningBalanceId(venCusId);
                    artefactType = GetOpeningBalanceArtefactType();
                    hasArtefact = !String.IsNullOrWhiteSpace(artefactId);
                }
            }

            // If every candidate fails, both the id and the type are cleared. Callers check for an
            // empty id to skip the allocation.
            if (hasArtefact == null || !hasArtefact.Value)
            {
                // No proper artefact
                artefactId = artefactType = string.Empty;
            }

            return artefactType;
        }

        /// <summary>
        /// Verify allocated artefact amount
        /// </summary>
        /// <param name="artefact_id">Artefact id</param>
        /// <param name="artefact_type">Artefact type</param>
        /// <param name="artefact_amount">Amount to be allocated to artefact</param>
        /// <returns>Returns the verified amount</returns>
        /// <remarks>
        /// A safe check that the allocated amount does not exceed the remaining amount of the artefact
        /// </remarks>
        protected decimal VerifyArtefactAmount(string artefact_id, string artefact_type, decimal artefact_amount)
        {
            // With no id or type, or an unknown document total, the amount is returned unchanged.
            // For documents the cap is the unallocated balance, floored at zero. For contact
            // payments it is the tracked remainder, which can be zero.
            decimal verifiedArtefactAmount = artefact_amount;

            if (string.IsNullOrEmpty(artefact_id) || string.IsNullOrEmpty(artefact_type))
            {
                return verifiedArtefactAmount;
            }

            if (artefact_type == GetInvoiceArtefactType()
                || artefact_type == GetCreditNoteArtefactType())
            {
                decimal? artefactTotalAmount = artefact_type == GetInvoiceArtefactType() ? GetInvoiceTotalAmount(artefact_id) : GetCreditNoteTotalAmount(artefact_id);
                if (artefactTotalAmount == null)
                {
                    return verifiedArtefactAmount;
                }
                decimal remainingInvoiceAmount = artefactTotalAmount.Value - GetInvoiceCreditNoteAllocatedAmount(artefact_id);
                if (remainingInvoiceAmount < verifiedArtefactAmount)
                {
                    // Over-allocated documents give 0, not a negative amount, and callers skip
                    // zero allocations.
                    verifiedArtefactAmount = (remainingInvoiceAmount > 0) ? (remainingInvoiceAmount) : 0;
                }
            }

            if (artefact_type == "CONTACT_PAYMENT")
            {
                decimal remainingPaymentAmount = GetContactPaymentRemainingAmount(artefact_id);
                if (remainingPaymentAmount < verifiedArtefactAmount)
                {
                    // A payment with no recorded remainder gives 0.
                    verifiedArtefactAmount = remainingPaymentAmount;
                }
            }

            return verifiedArtefactAmount;
        }

        /// <summary>
        /// Get next available contact payment id
        /// </summary>
        /// <param name="venCusId">Contact id</param>
        /// <param name="requiredAmount">The amount going to be allocated against this contact payment</param>
        protected string GetNextAvailableContactPaymentId(string venCusId, decimal requiredAmount)
        {
            // Only payments that have a tracked remainder can be chosen. The first one in
            // dictionary order that belongs to this contact and still has a positive remainder is
            // returned. requiredAmount is not used to pick one.
            if (Entity?.business?.contact_payments == null || _contactPaymentRemainingAmount.Count == 0)
            {
                return null;
            }

            foreach (var payment in _contactPaymentRemainingAmount)
            {
                // Payments are checked against the converted entity, so only payments already
                // saved there are candidates.
                var contactPayment = Entity.business.contact_payments?.SingleOrDefault(x => x.id == payment.Key);
                if (contactPayment == null || contactPayment.contact_id != venCusId)
                {
                    continue;
                }

                if (GetContactPaymentRemainingAmount(contactPayment.id) <= decimal.Zero)
                {
                    continue;
                }

                return contactPayment.id;
            }

            return null;
        }

        /// <summary>
        /// A negative discount becomes an invoice and a positive one a credit note. Zero and
        /// non-journal lines are skipped.
        /// </summary>
        protected void HandelRemainingDiscountLines(ReceiptPaymentBase data, IEnumerable<ReceiptPaymentLineItem> discountLines)
        {
            // discount, if the discount is less than 0, it need to create a invoice.
            // if more than 0, it need to create a compensate invoice
            foreach (ReceiptPaymentLineItem discountLine in discountLines)
            {
                if (discountLine.DetailTransType == S50TranType.DISCOUNT.ToString())
                {
                    if (discountLine.ReceiptPaymentAmount < 0)
                    {
                        CreateInvoiceForDiscount(data, discountLine);
                    }
                    else if (discountLine.ReceiptPaymentAmount > 0)
                    {
                        CreateCreditNoteForDiscount(data, discountLine);
                    }
                }
            }
        }

		protected void ProcessOnlinePaymentFee(ReceiptPaymentBase data)
		{
			string feeAccount = FindOnlineFeeAccount(Entity, data.JournalId, data.Date, data.OnlineFee);
			// The receivable line is matched on the net amount, which is the total minus the fee.
			string revenueAccount = FindOnlinePaymentReceivableAccount(Entity, data.JournalId, data.Date, data.Total - data.OnlineFee);

			// The error is logged and no fee journal is created.
			if(feeAccount == null || revenueAccount == null)
			{
				Status.Error(AreaConstants.Processing
					, string.Format(ResourceUtil.GetString("Message_OnlineFeeError"), data.GetIdentifiableInfo()));
				return;
			}

			// JES creation
			S50Journal journal = new S50Journal { Id = data.JournalId, Date = data.Date, Reference = string.Format(ResourceUtil.GetString("Message_OnlineFeeDescription"), data.ReceiptPaymentNo) };
			journal.JournalLines = new List<S50JournalLine>();

			// to expense account, comment: reversed, but in S1 it's always a debit
			S50JournalLine feeLine = new S50JournalLine { AccountID = long.Parse(feeAccount), Amount = Sage50Helper.GetJournalAmountByAccountType(long.Parse(feeAccount), data.OnlineFee), LineNum = 1 };
			// from other Accounts
			S50JournalLine revenueLine = new S50JournalLine { AccountID = long.Parse(revenueAccount), Amount = Sage50Helper.GetJournalAmountByAccountType(long.Parse(revenueAccount), -data.OnlineFee), LineNum = 2 };
			journal.JournalLines.Add(feeLine);
			journal.JournalLines.Add(revenueLine);

			var migrationJournal = new Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal();
			migrationJournal.MapRecord(journal);

			var s1Journal = new ImportJournal().ConvertJournal(migrationJournal);
			// The suffix keeps the fee journal id apart from the receipt's own journal id.
			s1Journal.id += "_OPFee";

			Validate(s1Journal, string.Format(ResourceUtil.GetString("ErrorReport_Description"), s1Journal.reference));
			_journalList.Add(s1Journal);
		}

		/// <summary>
		/// Find the matching journal line of online fee, could be expense only
		/// </summary>
		/// <param name="provision">Complete conversion result</param>
		/// <param name="journalId">Journal id</param>
		/// <param name="dateTime">Journal date</param>
		/// <param name="amount">Amount to be saerched</param>
		public static string FindOnlineFeeAccount(Provision provision, int journalId, DateTime dateTime, decimal amount)
		{
			if(provision?.business?.journals == null)
			{
				return null;
			}

			try
			{
				string s1JourId = ConvertHelper.GetJournalId(journalId.ToStr(), dateTime);
				string s1Date = BelviVanImportHelper.GetDate(dateTime);

				// Single throws when there is no match or more than one. The catch turns this into
				// a null result.
				Journal journal = provision.business.journals.Single(x => x.id == s1JourId && x.date == s1Date);

				if(journal?.journal_lines == null)
				{
					return null;
				}

				AccountCategoryMappingHelper categoryHelper = new AccountCategoryMappingHelper();

				// A fee line must equal the fee amount and be on an expense account. Unless
				// exactly one line matches, the linked online fee account is used.
				List<JournalLine> journal_lines = journal.journal_lines.Where(j => ((j.credit + j.debit) == Math.Abs(amount)
						&& categoryHelper.GetS50AccountGroup(long.Parse(ConvertHelper.GetLedgerAccountNumber(j.ledger_account_id))) == "EXPENSE")).ToList();

				if(journal_lines.Count() == 1)
				{
					return ConvertHelper.GetLedgerAccountNumber(journal_lines[0].ledger_account_id);
				}
				else if(!string.IsNullOrWhiteSpace(Global.LinkedAccounts.OnlinePaymentFee))
				{
					return Global.LinkedAccounts.OnlinePaymentFee;
				}
				else
				{
					return null;
				}
			}
			catch(Exception ex)
			{
				Status.Debug(AreaConstants.Helper, ex.Message);
				return null;
			}
		}

		public static string FindOnlinePaymentReceivableAccount(Provision provision, int journalId, DateTime dateTime, decimal amount)
		{
			if(provision?.business?.journals == null)
			{
				return null;
			}

			// trading debitor
			string trade_debitor_acct = provision?.business.ledger_accounts.SingleOrDefault(x => string.Equals(x.control_name, "TRADE_DEBTORS", StringComparison.OrdinalIgnoreCase))?.id;

			// finding the same journal id and date
			try
			{
				string s1JourId = ConvertHelper.GetJournalId(journalId.ToStr(), dateTime);
				string s1Date = BelviVanImportHelper.GetDate(dateTime);

				Journal journal = provision.business.journals.Single(x => x.id == s1JourId && x.date == s1Date);

				if(journal?.journal_lines == null)
				{
					return null;
				}

				// fetching the accounts for asset (other than trading debitors) and liability
				AccountCategoryMappingHelper categoryHelper = new AccountCategoryMappingHelper();

				// Matches asset or liability lines, other than trade debtors, whose amount equals
				// the net amount. Unless exactly one matches, the linked receivable account is
				// used.
				List<JournalLine> journal_lines = journal.journal_lines.Where(j => ((j.ledger_account_id != trade_debitor_acct) && ((j.credit + j.debit) == Math.Abs(amount))
						&& (categoryHelper.GetS50AccountGroup(long.Parse(ConvertHelper.GetLedgerAccountNumber(j.ledger_account_id))) == "ASSET"
						|| categoryHelper.GetS50AccountGroup(long.Parse(ConvertHelper.GetLedgerAccountNumber(j.ledger_account_id))) == "LIABILITY"))).ToList();

				if(journal_lines.Count() == 1)
				{
					return ConvertHelper.GetLedgerAccountNumber(journal_lines[0].ledger_account_id);
				}
				else if(!string.IsNullOrWhiteSpace(Global.LinkedAccounts.OnlinePaymentReceivable))
				{
					return Global.LinkedAccounts.OnlinePaymentReceivable;
				}
				else
				{
					return null;
				}
			}
			catch(Exception ex)
			{
				Status.Debug(AreaConstants.Helper, ex.Message);
				return null;
			}
		}

		/// <summary>
		/// Fills a new contact allocation 
		/// </summary>
		/// <param name="contactId"/>contact Id
		/// <param name="date"/>contact date
		/// <param name="invoiceId"/>invoice Id
		/// <param name="creditNoteId"/>credit note Id
		/// <param name="amountToInvoice"/>amount
		protected ContactAllocation CreateContactAllocationInvoiceCreditNote(string contactId, string date, string invoiceId, string creditNoteId, decimal amountToInvoice)
        {
            ContactAllocation contactAllocation = new ContactAllocation();
            if (Entity.business.contact_allocations == null)
                Entity.business.contact_allocations = new List<ContactAllocation>();
            // the Id needs to be unique
            contactAllocation.id = ConvertHelper.GetContactAlloationId(Entity.business.contact_allocations.Count + 1);
            contactAllocation.contact_id = contactId;
            contactAllocation.transaction_type_id = GetContactAllocationTransactionType();
            contactAllocation.date = date;
            contactAllocation.allocated_artefacts = CreateAllocatedArtefactInvoiceCreditNote(invoiceId, creditNoteId, amountToInvoice);
            return contactAllocation;
        }

        /// <summary>
        /// Creates a new allocated artefact invoice/credit note. 
        /// </summary>
        /// <param name="invoiceId"/>invoice Id
        /// <param name="creditNoteId"/>credit note Id
        /// <param name="amountToInvoice"/>amount
        protected List<AllocatedArtefact> CreateAllocatedArtefactInvoiceCreditNote(string invoiceId, string creditNoteId, decimal amountToInvoice)
        {
            // add an AllocatedArtefact with positive amount equal to amountToInvoice.
            AllocatedArtefact invoiceAllocatedArtefact = new AllocatedArtefact
            {
                amount = amountToInvoice,
                artefact_type = GetInvoiceArtefactType(),
                id = ConvertHelper.GetAllocationLineId(invoiceId, "1"),
                artefact_id = invoiceId,
            };
            // add an AllocatedArtefact with negative amount equal to -amountToInvoice.
            AllocatedArtefact crecitNoteAllocatedArtefact = new AllocatedArtefact
            {
                amount = -amountToInvoice,
                artefact_type = GetCreditNoteArtefactType(),
                id = ConvertHelper.GetAllocationLineId(creditNoteId, "1"),
                artefact_id = creditNoteId,
            };

            return new List<AllocatedArtefact>() { invoiceAllocatedArtefact, crecitNoteAllocatedArtefact };
        }

    }
}
