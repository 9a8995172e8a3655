using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using Journal = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Journal;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    [SuppressMessage("StyleCop.CSharp.MaintainabilityRules", "SA1401:FieldsMustBePrivate", Justification = "Reviewed. Suppression is OK here.")]
    public class ImportJournal : ImportEntityBase
    {
        #region Fields
        /// <summary>
        /// Local list member
        /// </summary>
        private List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal> _journalList;
        #endregion

        #region Public Method

        /// <summary>
        /// Method to convert Journals from S50 to BelviVan
        /// </summary>        
        /// <param name="data">Journal object</param>
        /// <returns>Result object</returns>
        public CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal ConvertJournal(Journal data)
        {
            if (data == null)
            {
                return null;
            }

            CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal journal = new CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal();

            // Journal --- > Journal
            journal = new CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal
            {
                id = ConvertHelper.GetJournalId(data.Id.ToString(), data.Date),
                date = GetDate(data.Date),
                reference = string.Format("{0}, {1}", GetJournalNumLabel(data.JournalNum), data.Reference),
                description = BelviVanImportHelper.StripInvalidCharacters(data.Description),
            };
            // A journal with no source lines keeps journal_lines null.
            if (journal.journal_lines == null && data.JournalLines.Count() > 0)
            {
                journal.journal_lines = new List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.JournalLine>();
            }

            foreach (var jLine in data.JournalLines)
            {
                var aJournalLine = new CA.ZALVADOR.S1.Migration.XMLImport.Entities.JournalLine
                {
                    id = ConvertHelper.GetLineNumberId(journal.id, jLine.LineNum.ToString()),
                    ledger_account_id = GetLedgerAccountId(jLine.AccountID),
                    details = jLine.AccountName
                };

                // If Account type is debit and value with positive number, then it is Debit, else Credit
                // If Account type is credit and value with negative number, then it is Debit, else Credit
                // In others word, the value always be a credit for asset, expenses and cost of goods sold account
                // and the value always be a debit for liability, sales income, income and equity account
                // If isDebit is true, then its a Debit amount else Credit amount.
                var isDebit = Sage50Helper.IsAccountDebitType(jLine.AccountGroup) && jLine.Amount > 0 ||
                                  (!Sage50Helper.IsAccountDebitType(jLine.AccountGroup) && jLine.Amount < 0);

                aJournalLine.debit = isDebit ? System.Math.Abs(jLine.Amount) : 0;
                aJournalLine.credit = isDebit ? 0 : System.Math.Abs(jLine.Amount);

                // Errors are labelled with the journal description, because a single line has no
                // readable name.
                Validate(aJournalLine, string.Format(ResourceUtil.GetString("ErrorReport_Description"), data.Description));
                journal.journal_lines.Add(aJournalLine);
            }

            Validate(journal, string.Format(ResourceUtil.GetString("ErrorReport_Description"), data.Description));

            return journal;
        }
        #endregion

        #region Protected Method
        /// <see cref="ImportEntityBase.ResetEntities"/>
        protected override void ResetEntities()
        {
            _journalList = new List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal>();
        }

        /// <summary>
        /// Verifies whether the pre-condition for conversion is met
        /// </summary>
        /// <param name="source">Entity to evaluate for pre-condition</param>
        protected override void VerifyPreCondition(ISourceEntity source)
        {
            Journal item = source as Journal;
            if (item == null)
            {
                return;
            }

            // check for Multicurrency setting
            if (item.UseMultiCurrency)
            {
                ConvertHelper.ThrowValidationException(item.GetIdentifiableInfo(), ResourceUtil.GetString(@"Message_NotSupported_MultiCurrency"), true);
            }
        }

        /// <see cref="ImportEntityBase.ProcessEntity"/>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            Journal item = source as Journal;
            if (item == null)
            {
                return false;
            }

            // make it sure business.journals is already initialized
            if (Entity.business.journals == null)
            {
                Entity.business.journals = new List<CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal>();
            }

            var journal = ConvertJournal(item);
            if (journal == null)
            {
                return false;
            }

            // cache journalHeader to update the ledger account opening balance
            _journalList.Add(journal);

            return true;
        }

        /// <see cref="ImportEntityBase.SaveEntity"/>
        protected override void SaveEntity(ISourceEntity source)
        {
            Journal item = source as Journal;

            if (_journalList != null && item != null)
            {
                foreach (var journal in _journalList)
                {
                    // A journal with an unknown account is skipped, so that journal is neither
                    // recorded nor offset; later cached journals are still processed.
                    if (!ValidateLedgerAccounts(journal))
                    {
                        continue;
                    }

                    // Only journal types below 128 are added to the journal entries cache; balance
                    // offsetting runs for every journal that passes validation.
                    if (item.JournalType < 128)
                    {
                        //We need to cache all imported journals to update bank account data
                        ConvertHelper.AddJournalEntry(Entity, journal);
                    }                    
                    BelviVanImportHelper.OffsetJournalBalances(Entity, journal);
                }
            }
        }

        protected bool ValidateLedgerAccounts(CA.ZALVADOR.S1.Migration.XMLImport.Entities.Journal item)
        {
            // Every line is checked before returning, so all missing accounts in the journal are
            // reported, not just the first.
            bool result = true;
            foreach (var line in item.journal_lines ?? Enumerable.Empty<CA.ZALVADOR.S1.Migration.XMLImport.Entities.JournalLine>())
            {
                if (!IsLedgerAccountExported(line.ledger_account_id))
                {
                    result = false;
                    Status.Error(StatusArea.BalanceSheetAccounts, string.Format("TEMP-Ledger account cannot be found in the chart of accounts: {0}. You can try to reduce 'number of fiscal years to import'", line.ledger_account_id));
                }
            }

            return result;
        }

        #endregion

    }
}
