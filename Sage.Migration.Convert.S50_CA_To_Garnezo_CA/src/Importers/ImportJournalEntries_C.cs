/*
 * Three importers, for remittances, sales delivery orders and sales order prepayments, plug into
 * the shared import pipeline. Remittances and delivery orders create nothing: processing only
 * accepts or rejects the source. The remittance work happens in the offset step, which may remove
 * a journal entry and lowers the supplier opening balance. Prepayments become customer receipt
 * payments, plus any credit card fee journal entries, kept in lists that ResetEntities must create
 * before ProcessEntity runs; SaveEntity then writes them into Entity. The prepayment offset step
 * removes the source journal entry and raises the customer opening balance by the prepaid amount.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Linq;
using Journal = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    public class ImportRemittance : ImportEntityBase
    {
        #region Properties

        protected override bool CanDiscardTransaction
        {
            get { return true; }
        }

        #endregion

        #region Methods and Functions

        protected override void ResetEntities()
        {
        }

        protected override bool ProcessEntity(ISourceEntity source)
        {
            // Only the type is checked. Accepted remittances still produce nothing at save time,
            // because SaveEntity is empty.
            if (!(source is Remittance))
            {
                return false;
            }

            return true;
        }

        protected override void SaveEntity(ISourceEntity source)
        {
        }

        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
            var data = source as Remittance;
            OffsetDuplicatedBalances(data, importJournalEntryOnly);
        }

        private void OffsetDuplicatedBalances(Remittance data, bool importJournalEntryOnly)
        {
            // With a positive year count, a remittance lacking both entries is left untouched.
            // Example: NumberYearToExport 2 with HasBothEntries false returns here; 2 with true
            // skips the removal below but still adjusts the balance.
            if (!data.HasBothEntries && Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration.NumberYearToExport > 0)
                return;

            // Only when no years are exported is the journal entry with this journal id and date
            // removed from Entity.
            if (Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration.NumberYearToExport == 0)
            {
                Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.RemoveJournalEntry(Entity, data.JournalId, data.Date);
            }

            string contactId = GetVerifyVendorId(data.ContactId.ToString());
            // Single throws unless exactly one supplier opening balance matches the verified
            // vendor id. The amount is negated, so a 250 remittance passes -250.
            Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.IncreaseContactOpeningBalance(Entity.business.supplier_opening_balances.Single(x => x.contact_id == contactId), -data.Amount);

        }

        #endregion
    }

    public class ImportSalesDeliveryOrder : ImportEntityBase
    {
        #region Methods and Functions
        /// <summary>
        /// Every source is accepted and SaveEntity writes nothing, so delivery orders add no
        /// records.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            return true;
        }

        protected override void ResetEntities()
        {
        }

        protected override void SaveEntity(ISourceEntity source)
        {
        }
        #endregion

    }

    public class ImportSalesOrderPrepayment : ImportEntityBase
    {
        #region Fields and Properties

        /// <summary>
        /// Payments and fee journal entries built during processing are held here until SaveEntity
        /// adds them to Entity.
        /// </summary>
        private System.Collections.Generic.List<ContactPayment> _contactPaymentList;
        private System.Collections.Generic.List<Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal> _journalList;

        protected override bool CanDiscardTransaction
        {
            get { return false; }
        }

        #endregion

        #region Methods and Functions

        protected override void ResetEntities()
        {
            // Fresh lists for each run. ProcessEntity adds to them without null checks, so this
            // must run first.
            _contactPaymentList = new System.Collections.Generic.List<ContactPayment>();
            _journalList = new System.Collections.Generic.List<Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal>(); 
        }

        protected override bool ProcessEntity(ISourceEntity source)
        {
            var data = source as SalesOrderPrepayment;
            if (data == null)
            {
                return false;
            }

            return AddContactPayment(data);
        }

        protected override void SaveEntity(ISourceEntity source)
        {
            // The null checks cover a save before ResetEntities. Payments are written before the
            // fee journal entries.
            if (_contactPaymentList != null)
            {
                foreach (var contactPayment in _contactPaymentList)
                {
                    ConvertHelper.AddContactPayment(Entity, contactPayment);
                }
            }

            if (_journalList != null)
            {
                foreach (var journal in _journalList)
                {
                    ConvertHelper.AddJournalEntry(Entity, journal);
                }
            }
        }

        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
            var item = source as SalesOrderPrepayment;
            OffsetDuplicatedBalances(item, importJournalEntryOnly);
        }

        #endregion

        #region Private Methods and Functions

        private bool AddContactPayment(SalesOrderPrepayment data)
        {
            ContactPayment item = new ContactPayment();
            item.id = ConvertHelper.GetCustomerContactPrepaymentId(data.OrderNo, data.VendorCustomerId.ToString());
            item.date = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.GetDate(data.Date);

            string bankAccountNo = data.BankAccountNo;
            // A blank or "0" account means the source has none. The account is then searched for
            // among Entity's journal entries by journal id, date and amount, and the result is
            // written back onto the source record as well.
            if (string.IsNullOrWhiteSpace(bankAccountNo) || bankAccountNo == "0")
            {
                bankAccountNo = data.BankAccountNo = ConvertHelper.FindBankAccountInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.PrepaymentAmount, null);

                // Only credit card payments get a second search, which also returns the card
                // account and fee. A fee journal entry is validated and queued only when both the
                // bank and card accounts are found.
                if (string.IsNullOrEmpty(bankAccountNo) && data.PaymentMethod == Sage.CA.ZALVADOR.S50.Migration.S50.S50InvoicePaymentType.CREDITCARD)
                {
                    string creditCardAccount; decimal feeAmount;
                    bankAccountNo = data.BankAccountNo = ConvertHelper.FindCreditCardBankAndFeeInJournalEntries(Entity, data.JournalId.ToString(), data.Date, data.PrepaymentAmount, out creditCardAccount, out feeAmount);
                    if (!string.IsNullOrEmpty(bankAccountNo) && !string.IsNullOrEmpty(creditCardAccount))
                    {
                        Journal entry = ConvertHelper.CreateCreditCardFeeJE(data.OrderNo, data.JournalId, data.Date, bankAccountNo, creditCardAccount, feeAmount);
                        this.Validate(entry, data.GetIdentifiableInfo(), true, true);
                        _journalList.Add(entry);
                    }
                }

            }

            item.bank_account_id = ConvertHelper.GetBankAccountId(bankAccountNo);

            // The reference is the journal number label followed by the prepayment number. The
            // payment method reference is added as a comma suffix when the method uses one and it
            // is not blank.
            item.reference = GetJournalNumLabelAsPrefix(data.JournalId) + data.PrepaymentNo;

            if (ConvertHelper.UsePaymentMethodReference(data.PaymentMethod.ToString()) && !string.IsNullOrWhiteSpace(data.PaymentMethodReference))
            {
                item.reference += ConvertHelper.GetSuffixWithComma(data.PaymentMethodReference);
            }

            item.payment_method_id = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.EnumConvertHelper.ConvertPaymentMethod(data.PaymentMethod.ToString());
            item.transaction_type_id = "CUSTOMER_RECEIPT";
            item.contact_id = GetVerifyCustomerId(data.VendorCustomerId.ToString());
            item.total_amount = data.PrepaymentAmount;

            // Creates the payment list on Entity when it is absent. The payment itself is only
            // added there in SaveEntity.
            if (Entity.business.contact_payments == null)
                Entity.business.contact_payments = new System.Collections.Generic.List<ContactPayment>();

            #region Check Suspense Account

            string suspenseBankAccount = ConvertHelper.ValidateBankAccount(Entity, item.bank_account_id, data.GetIdentifiableInfo(), true);
            // When validation returns a different account, a suspense journal entry is created for
            // the original account, amount and reference. The payment is then moved to the
            // returned account.
            if (suspenseBankAccount != item.bank_account_id)
            {
                CreateSuspenseBankAccountJournalEntry(item.bank_account_id, item.total_amount.Value, item.reference, data.JournalId, data.Date);

                item.bank_account_id = suspenseBankAccount;
            }
            #endregion

            // Reports success once the payment is queued.
            _contactPaymentList.Add(item);
            return true;
        }

        private void OffsetDuplicatedBalances(SalesOrderPrepayment item, bool importJournalEntryOnly)
        {
            // Journal-only imports leave the journal entry and balances as they are.
            if (importJournalEntryOnly)
                return;

            Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.RemoveJournalEntry(Entity, item.JournalId, item.Date);
            string contactId = GetVerifyCustomerId(item.VendorCustomerId.ToString());
            // Single throws unless exactly one customer opening balance matches. The prepaid
            // amount is passed without negation, for example +500 for a 500 prepayment, unlike in
            // the remittance offset.
            Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.IncreaseContactOpeningBalance(Entity.business.customer_opening_balances.Single(x => x.contact_id == contactId), item.PrepaymentAmount);
        }

        #endregion

    }
}
