/*
 * Imports purchase-order prepayments as vendor payments and can add journal entries for
 * credit-card fees and suspense postings. ProcessEntity builds one payment per prepayment into
 * lists that ResetEntities recreates, so ResetEntities must run first. SaveEntity then moves the
 * buffered payments and journals into the target entity. The bank account comes from the source
 * or, when blank or "0", from matching journal entries. When the full transaction is imported
 * rather than only its journal, OffsetEntity removes the source journal and raises the supplier
 * opening balance by the prepayment amount.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Sage.UK.ZALVADOR.S50.Migration.Common;

using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Journal = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal;


namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    public class ImportPurchaseOrderPrepayment : ImportEntityBase
    {
        /// <summary>
        /// Buffers filled during processing and written out only by SaveEntity.
        /// </summary>
        List<ContactPayment> _contactPaymentList;
        List<Journal> _journalList;

        protected override bool CanDiscardTransaction
        {
            get
            {
                return false;
            }
        }

        protected override void ResetEntities()
        {
            _contactPaymentList = new List<ContactPayment>();
            _journalList = new List<Journal>();
        }

        /// <summary>
        /// A source of another type returns false; otherwise the result of AddContactPayment, which
        /// here is always true.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            PurchaseOrderPrepayment item = source as PurchaseOrderPrepayment;
            if (item == null)
                return false;

            return AddContactPayment(item);
        }

        /// <summary>
        /// Writes all buffered payments first, then all buffered journals; a null list is skipped.
        /// </summary>
        protected override void SaveEntity(ISourceEntity source)
        {
            if (_contactPaymentList != null)
            {
                foreach (ContactPayment payment in _contactPaymentList)
                {
                    ConvertHelper.AddContactPayment(this.Entity, payment);
                }
            }
            if (_journalList != null)
            {
                foreach (Journal je in _journalList)
                {
                    ConvertHelper.AddJournalEntry(this.Entity, je);
                }
            }
        }

        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
            OffsetDuplicatedBalances(source as PurchaseOrderPrepayment, importJournalEntryOnly);
        }

        private bool AddContactPayment(PurchaseOrderPrepayment data)
        {
            ContactPayment contactPayment = new ContactPayment();

            // The id combines the order number and the vendor id.
            contactPayment.id = ConvertHelper.GetVendorContactPrepaymentId(data.OrderNo, data.VendorCustomerId.ToString());

            contactPayment.date = BelviVanImportHelper.GetDate(data.Date);
            string bankaccount = data.BankAccountNo;
            // The journal search matches on journal id, date and amount, and also writes the
            // result back into the source item.
            if (string.IsNullOrWhiteSpace(bankaccount) || bankaccount == "0")
            {
                //try to find the bank account from the journal entries
                bankaccount = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(this.Entity, data.JournalId.ToString(), data.Date, data.PrepaymentAmount);

                //for credit cards
                if (string.IsNullOrEmpty(bankaccount) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50InvoicePaymentType.CREDITCARD)
                {
                    //try to find the credit card account:
                    string feeAccount;
                    decimal feeAmount;
                    // For credit cards the search also returns the fee account and fee amount
                    // through the out parameters.
                    bankaccount = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(this.Entity, data.JournalId.ToString(), data.Date, data.PrepaymentAmount, out feeAccount, out feeAmount);
                    // A fee journal is made only when both the bank and fee accounts are found,
                    // and it is validated before being buffered.
                    if (!string.IsNullOrEmpty(bankaccount) && !string.IsNullOrEmpty(feeAccount))
                    {
                        //create a je for the fee credit card fee.
                        Journal creditCardJournalEntry = ConvertHelper.CreateCreditCardFeeJE(data.OrderNo, data.JournalId, data.Date, bankaccount, feeAccount, feeAmount);
                        this.Validate(creditCardJournalEntry, data.GetIdentifiableInfo(), true, true);
                        this._journalList.Add(creditCardJournalEntry);
                    }
                }
            }
            contactPayment.bank_account_id = ConvertHelper.GetBankAccountId(bankaccount);
            // The reference is the journal-number prefix followed by the prepayment number.
            contactPayment.reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.PrepaymentNo;
            contactPayment.payment_method_id = EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            contactPayment.transaction_type_id = "VENDOR_PAYMENT";
            contactPayment.contact_id = GetVerifyVendorId(data.VendorCustomerId.ToString());
            contactPayment.total_amount = data.PrepaymentAmount;

            // Ensures the target list exists; the payment itself goes into the local buffer until
            // SaveEntity runs.
            if (this.Entity.business.contact_payments == null)
            {
                this.Entity.business.contact_payments = new List<ContactPayment>();
            }

            // prepayments without a valid bank account are posted through the suspense bank account
            string replacedID = ConvertHelper.ValidateBankAccount(this.Entity, contactPayment.bank_account_id, data.GetIdentifiableInfo(), true);
            // A different id means the account was replaced. A suspense journal is posted against
            // the original account with the negated total, so 250 becomes -250, and the payment
            // then uses the replacement.
            if (replacedID != contactPayment.bank_account_id)
            {
                this.CreateSuspenseBankAccountJournalEntry(contactPayment.bank_account_id, -contactPayment.total_amount.Value, contactPayment.reference, data.JournalId, data.Date);
                contactPayment.bank_account_id = replacedID;
            }
            _contactPaymentList.Add(contactPayment);
            return true;
        }

        /// <summary>
        /// Does nothing when only journal entries are imported. Otherwise it removes the source
        /// journal and adds the prepayment amount to the supplier opening balance. Single needs
        /// exactly one opening balance for the contact; none or several throw
        /// InvalidOperationException.
        /// </summary>
        private void OffsetDuplicatedBalances(PurchaseOrderPrepayment item, bool importJournalEntryOnly)
        {
            if(importJournalEntryOnly)
            {
                return;
            }
            BelviVanImportHelper.RemoveJournalEntry(this.Entity, item.JournalId, item.Date);
            string contactId = this.GetVerifyVendorId(item.VendorCustomerId.ToString());
            BelviVanImportHelper.IncreaseContactOpeningBalance(this.Entity.business.supplier_opening_balances.Single(x => x.contact_id == contactId), item.PrepaymentAmount);
        }
    }
}
