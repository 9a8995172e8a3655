/*
 * Turns each source bank-transfer record into one of three target forms: a bank deposit, a bank
 * transfer, or a two-line journal. The form depends on how the from and to accounts map.
 * ProcessEntity builds the item and buffers it in one of three lists that ResetEntities replaces
 * with empty ones. SaveEntity then appends everything buffered to Entity.business: deposits and
 * transfers go straight into their lists, and journals go through ConvertHelper.AddJournalEntry.
 * SaveEntity adds to the deposit and transfer collections without creating them, so it relies on
 * ProcessEntity having created whichever collection it buffered for.
 */
#region Directives

using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using BankDeposit=Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankDeposit;
using Journal = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal;
using JournalLine = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.JournalLine;

#endregion

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ImportBankTransfer : ImportEntityBase
    {
        #region Fields

        /// <summary>
        /// SaveEntity copies every item in these buffers, so they must be reset between source
        /// records or items would be added again.
        /// </summary>
        private List<BankDeposit> _bankDepositList;
        private List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer> _bankTransferList;
        private List<Journal> _journalList;

        #endregion

        #region Overrides

        protected override void ResetEntities()
        {
            _bankDepositList = new List<BankDeposit>();
            _bankTransferList = new List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer>();
            _journalList = new List<Journal>();
        }

        /// <summary>
        /// A source that is not the XML bank-transfer type returns false and buffers nothing; every
        /// other path returns true.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.BankTransfer bankTransfer = source as Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.BankTransfer;

            if (bankTransfer == null)
                return false;

            CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer transfer = null;
            BankDeposit bankDeposit = null;
            // The deposit test is a stricter form of the transfer test: both accounts map to BANK
            // and the from account also maps to CASH_IN_HAND. It must run first; otherwise every
            // deposit would be taken as a transfer.
            if (IsBankDeposit(bankTransfer))
            {
                bankDeposit = new BankDeposit();

                // Ids combine a type prefix with JournalId, so the same journal id yields distinct
                // ids for deposits, transfers and journals.
                bankDeposit.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.FundsTransferToBD, bankTransfer.JournalId.ToString());
                // Only the magnitude is kept, e.g. a FromAmount of -250.00 becomes 250.00; the
                // direction is carried by the from and to account ids.
                bankDeposit.cash_amount = Math.Abs(bankTransfer.FromAmount);
                bankDeposit.date = GetDate(bankTransfer.Date);
                bankDeposit.from_bank_account_id = ConvertHelper.GetBankAccountId(bankTransfer.FromAccountNo);
                bankDeposit.to_bank_account_id = ConvertHelper.GetBankAccountId(bankTransfer.ToAccountNo);
                bankDeposit.reference = BelviVanImportHelper.GetNonEmptyOrNull(bankTransfer.Comment);
                
                // The target collection is created here even though the item is only added in
                // SaveEntity, because SaveEntity adds to it without a null check.
                if (Entity.business.bank_deposits == null)
                {
                    Entity.business.bank_deposits = new List<BankDeposit>();
                }

                Validate(bankDeposit, bankDeposit.reference);

                _bankDepositList.Add(bankDeposit);
            }
            else if (IsBankTransfer(bankTransfer))
            {
                transfer = new CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer();

                transfer.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.FundsTransfer, bankTransfer.JournalId.ToString());
                transfer.amount = Math.Abs(bankTransfer.FromAmount);
                transfer.date = GetDate(bankTransfer.Date);
                transfer.from_bank_account_id = ConvertHelper.GetBankAccountId(bankTransfer.FromAccountNo);
                transfer.to_bank_account_id = ConvertHelper.GetBankAccountId(bankTransfer.ToAccountNo);
                // Unlike the deposit reference, the transfer description takes the comment as it
                // stands, with no empty-to-null conversion.
                transfer.description = bankTransfer.Comment;

                if (Entity.business.bank_transfers == null)
                {
                    Entity.business.bank_transfers = new List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer>();
                }

                Validate(transfer, transfer.description);

                _bankTransferList.Add(transfer);
            }
            else
            {
                // This branch is reached when at least one of the two accounts does not map to
                // BANK.
                Journal journal = new Journal();

                journal = new Journal();

                journal.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.OpeningBalance, bankTransfer.JournalId.ToString());
                journal.date = GetDate(bankTransfer.Date);
                journal.reference = bankTransfer.Comment;
                                
                if (journal.journal_lines == null)
                {
                    journal.journal_lines = new List<JournalLine>();
                }

                // From Accounts information
                JournalLine journalLine1 = new JournalLine();

                journalLine1.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.OpeningBalance, bankTransfer.JournalId.ToString(), bankTransfer.FromAccountNo);
                journalLine1.ledger_account_id = GetLedgerAccountId(bankTransfer.FromAccountNo);

                // A line is a debit when a debit-type account has a positive amount, or a
                // credit-type account has a negative one. For example, a debit-type account with
                // -100 gives credit 100, and a credit-type account with -100 gives debit 100. A
                // zero amount gives debit 0 and credit 0.
                bool debitSign = (Sage50Helper.IsAccountDebitType(bankTransfer.FromAccountGroup) && bankTransfer.FromAmount > 0) ||
                                    (!Sage50Helper.IsAccountDebitType(bankTransfer.FromAccountGroup) && bankTransfer.FromAmount < 0);

                journalLine1.debit = debitSign ? Math.Abs(bankTransfer.FromAmount) : 0;
                journalLine1.credit = debitSign ? 0 : Math.Abs(bankTransfer.FromAmount);

                Validate(journalLine1, string.Format(ResourceUtil.GetString("ErrorReport_Description"), bankTransfer.Comment));

                journal.journal_lines.Add(journalLine1);


                // To Accounts information
                JournalLine journalLine2 = new JournalLine();

                journalLine2.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.OpeningBalance, bankTransfer.JournalId.ToString(), bankTransfer.ToAccountNo);
                journalLine2.ledger_account_id = GetLedgerAccountId(bankTransfer.ToAccountNo);

                // The to line uses ToAmount and ToAccountGroup on their own terms, so the journal
                // balances only when the source amounts and account groups put the two lines on
                // opposite sides.
                debitSign = (Sage50Helper.IsAccountDebitType(bankTransfer.ToAccountGroup) && bankTransfer.ToAmount > 0) ||
                                    (!Sage50Helper.IsAccountDebitType(bankTransfer.ToAccountGroup) && bankTransfer.ToAmount < 0); ;

                journalLine2.debit = debitSign ? Math.Abs(bankTransfer.ToAmount) : 0;
                journalLine2.credit = debitSign ? 0 : Math.Abs(bankTransfer.ToAmount);

                Validate(journalLine2, string.Format(ResourceUtil.GetString("ErrorReport_Description"), bankTransfer.Comment));

                journal.journal_lines.Add(journalLine2);

                if (Entity.business.journals == null)
                {
                    Entity.business.journals = new List<Journal>();
                }

                // Every record that falls back to a journal logs warning 1030 with both account
                // numbers and the date.
                Status.Warn(StatusArea.ImportBankTransfer, string.Format(ResourceUtil.GetString("#ErrorReport_FundsTransferToJEWarn#"), bankTransfer.FromAccountNo, bankTransfer.ToAccountNo, bankTransfer.Date.ToString(BelviVanImportHelper.DateFormat)), 1030);

                Validate(journal, string.Format(ResourceUtil.GetString("ErrorReport_Description"), bankTransfer.Comment));

                _journalList.Add(journal);
            }
            return true;
        }

        protected override void SaveEntity(ISourceEntity source)
        {
            // These null checks cover buffers that were never reset, but the target collections
            // themselves are not checked.
            if (_bankDepositList != null)
            {
                foreach(BankDeposit bankDeposit in _bankDepositList)
                {
                    Entity.business.bank_deposits.Add(bankDeposit);
                }
            }

            if (_bankTransferList != null)
            {
                foreach (CA.ZALVADOR.S1.Migration.XMLImport.Entities.BankTransfer bankTransfer in _bankTransferList)
                {
                    Entity.business.bank_transfers.Add(bankTransfer);
                }
            }

            if (_journalList != null)
            {
                foreach (Journal journal in _journalList)
                {
                    // Journals are handed to ConvertHelper.AddJournalEntry together with the whole
                    // Entity, rather than appended to a list here.
                    ConvertHelper.AddJournalEntry(Entity, journal);
                }
            }
        }

        /// <summary>
        /// No offsetting is done for this entity type, whatever the flag value.
        /// </summary>
        protected override void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
        }

        #endregion

        #region Methods

        private bool IsBankDeposit(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.BankTransfer bankTransfer)
        {
            AccountCategoryMappingHelper mappingHelper = new AccountCategoryMappingHelper();
            // Only the from account's group, class and bank type decide the CASH_IN_HAND case; the
            // to account's attributes play no part.
            string mappedBankAccountType = MapBankAccountTypeId(bankTransfer.FromAccountGroup, bankTransfer.FromAccountClass, bankTransfer.FromBankType);
            return ("BANK".Equals(GetMappedAccountType(bankTransfer.FromAccountNo)) &&
                    "BANK".Equals(GetMappedAccountType(bankTransfer.ToAccountNo)) &&
                    ("CASH_IN_HAND".Equals(mappedBankAccountType)));
        }

        private bool IsBankTransfer(Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.BankTransfer bankTransfer)
        {
            // Both checks are exact, case-sensitive string comparisons, so an unmapped account
            // gives false.
            return ("BANK".Equals(GetMappedAccountType(bankTransfer.FromAccountNo)) &&
                        "BANK".Equals(GetMappedAccountType(bankTransfer.ToAccountNo)));
        }

        /// <summary>
        /// Searches the business's deposits for one matching id, cash amount and reference. When
        /// none matches, it returns a new empty BankDeposit rather than null, so a caller cannot
        /// detect a miss with a null check.
        /// </summary>
        private BankDeposit GetBankDeposit(string id, decimal amount, string comment)
        {
            foreach(BankDeposit bankDeposit in Entity.business.bank_deposits){
                if (id.Equals(bankDeposit.id) && amount == bankDeposit.cash_amount && comment.Equals(bankDeposit.reference))
                {
                    return bankDeposit;
                }
            }

            return new BankDeposit();
        }

        #endregion
    }
}
