namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml.Serialization;
    using CA.ZALVADOR.S1.Migration.XMLImport.Entities;
    using UK.ZALVADOR.S50.Migration.Common;
    using UK.ZALVADOR.S50.Migration.Common.Resources;
    using CA.ZALVADOR.S1.Migration.XMLImport;
    using CA.ZALVADOR.S1.Migration.XMLImport.Helper;
    using CA.ZALVADOR.S1.Migration.XMLImport.Modifier;
    using CA.ZALVADOR.S1.Migration.XMLImport.Validation;
    using CA.ZALVADOR.S50.Migration.S50;
    using System.Collections.ObjectModel;
    using System.Reflection;
    using Importers;
    using static Importers.Global;

    /// <summary>
    /// The import entity base class.
    /// </summary>
    public abstract class ImportEntityBase : IImporter2
    {
        /// <summary>
        ///  The suspense journal entry.
        /// </summary>
        private Journal _suspenseJournalEntry = null;

        /// <summary>
        /// The counter for suspense journal entries without a journal number.
        /// </summary>
        private static int _suspenseJournalEntryCounter;

        /// <summary>
        /// Gets or sets the entity.
        /// </summary>
        [XmlIgnore]
        public Provision Entity { get; set; }

        /// <summary>
        /// Gets or sets the Mappers.
        /// </summary>
        public IEnumerable<IGenericMapper> Mappers { get; set; }

        /// <summary>
        /// Resets entities back to what will enable us to start correctly.
        /// </summary>
        protected abstract void ResetEntities();

        /// <summary>
        /// Does the entity processing.
        /// </summary>
        /// <param name="source">The source object base.</param>
        /// <returns>Returns a value indicating whether we can continue.</returns>
        protected abstract bool ProcessEntity(ISourceEntity source);

        /// <summary>
        /// Does the save processing. 
        /// </summary>
        /// <param name="source">The source object base.</param>
        protected abstract void SaveEntity(ISourceEntity source);

        /// <summary>
        /// Imports the source entity object.
        /// </summary>
        /// <param name="source">The source object base.</param>
        /// <returns>Returns a value indicating whether this was successful.</returns>
        public bool Import(ISourceEntity source)
        {
            bool shouldContinueProcessing = false;
            bool shouldRedirectJournalEntryOnly = false;

            try
            {
                try
                {
                    // Reset counts etc..
                    this._suspenseJournalEntry = null;
                    this.ResetEntities();

                    // Precondition - if rule is violated just log an Error and continue.
                    this.VerifyPreCondition(source);

                    // Do record processing
                    shouldContinueProcessing = this.ProcessEntity(source);
                }
                catch (ValidationException validationException)
                {
                    // A validation failure becomes a journal-entry-only import only when the
                    // importer allows discarding and the failure is not critical; otherwise it is
                    // logged as an error and the record fails.
                    if (!this.CanDiscardTransaction || validationException.IsCritical)
                    {
                        Status.Error(StatusArea.Import, validationException.Message, 0, "", null);
                    }
                    else
                    {
                        // On this path the entity and any suspense lines are not saved; only
                        // OffsetEntity runs, with the flag set so it can record the amounts as a
                        // journal entry.
                        shouldRedirectJournalEntryOnly = true;
                        Status.Warn(
                            StatusArea.Validation,
                            Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_ImportAsJE")
                            + " " + validationException.Message,
                            1000,
                            "",
                            default(MessageDetailLevel));
                    }
                }

                // performed successfully or has been moved to journal entry
                if (shouldContinueProcessing || shouldRedirectJournalEntryOnly)
                {
                    // Do save processing
                    if (!shouldRedirectJournalEntryOnly)
                    {
                        // The entity is saved before the suspense journal so the variance entry is
                        // added after the record that caused it.
                        this.SaveEntity(source);
                        // Saving also clears the pending suspense entry, so the next record starts
                        // a new journal.
                        this.SaveSuspenseAccountJournalEntry();
                    }

                    // Do post save processing
                    this.OffsetEntity(source, shouldRedirectJournalEntryOnly);

                    // True on both the normal save path and the journal-entry-only path.
                    return true;
                }
            }
            catch (Exception exception)
            {
                // Something went wrong
                string currentReference = source.MigrationReference;
                // The reference is only prefixed when present, so an unreferenced record logs just
                // the message and stack trace.
                if (!string.IsNullOrWhiteSpace(currentReference))
                {
                    currentReference = currentReference + ":" + Environment.NewLine;
                }

                string stackTrace = Environment.NewLine + exception.StackTrace;
                Status.Error(StatusArea.Import, currentReference + exception.Message + stackTrace, 0, "", null);
            }

            // Reached when processing returns false, when the validation error cannot be
            // redirected, or after any other exception.
            return false;
        }

        public virtual bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            // A message that is not a string is logged as null. This always returns false so
            // callers can return its result as a failure.
            Status.Error(StatusArea.Import, message as string, 0, "",null);
            return false;
        }

        /// <summary>
        /// Rolls back the transaction if possible.
        /// Override it with the technology to roll back the target transaction.
        /// </summary>
        /// <returns>Returns a value indicating whether this has been successful.</returns>
        public virtual bool Rollback()
        {
            // The base class cannot roll back; false tells callers nothing was undone.
            return false;
        }

        /// <summary>
        /// Validates the data with the input reference.
        /// </summary>
        /// <typeparam name="T">Input is of this type.</typeparam>
        /// <param name="data">Input data.</param>
        /// <param name="reference">Input reference.</param>
        /// <param name="modify">If modifiers should be run.</param>
        /// <param name="validate">If validations should be run.</param>
        /// <returns>Returns a value indicating whether this has been successful.</returns>
        public virtual bool Validate<T>(T data, string reference, bool modify = true, bool validate = true) where T : ITargetEntity
        {
            // A null entity is skipped without running modifiers or validators.
            if (data == null)
            {
                return false;
            }

            // Get Id
            PropertyInfo idProperty = data.GetType().GetProperty("id");
            // The id, if any, is passed to every modifier and validator of this object so their
            // reports can name the containing entity; nested entities use their own id.
            string containerId = null;
            if (idProperty != null)
            {
                containerId = idProperty.GetValue(data) as string;
            }

            // For every property of this object, do your validation
            foreach (PropertyInfo info in data.GetType().GetProperties())
            {
                // If ITargetEntity means need to perform import on the object not this entity
                if (info.GetValue(data) is ITargetEntity)
                {
                    // Nested entities are recursed into and their own properties are not modified
                    // or validated at this level.
                    Validate(info.GetValue(data) as ITargetEntity, reference, modify, validate);
                    continue;
                }

                // Retrieve all modfiers
                if (modify)
                foreach (IModifier modifier in new ModifierFactory().GetModifier(info))
                {
                    // The value is read again for each modifier so each one sees the result of the
                    // one before it.
                    object value = info.GetValue(data);
                    if (modifier.Modify(info, ref value, containerId, reference))
                    {
                        // A modified value is written back only when the modifier reports a
                        // change.
                        info.SetValue(data, value);
                    }
                }

                // Retrieve all validators
                if (validate)
                foreach (IValidator validator in new ValidatorFactory().GetValidators(info))
                {
                    // Validators run after all modifiers, so they check the final values; failures
                    // are reported through the validators, not through the return value.
                    validator.Validate(info, info.GetValue(data), containerId, reference);
                }
            }

            // This always returns false, whatever the validators found.
            return false;
        }

        public virtual bool Modify<T>(T data, string reference) where T : ITargetEntity
        {
            // Runs the modifiers only, with validation turned off.
            return this.Validate(data, reference, true, false);
        }

        /// <summary>
        /// Verifies the precondition.
        /// </summary>
        /// <param name="source">The source object base.</param>
        protected virtual void VerifyPreCondition(ISourceEntity source)
        {
        }

        /// <summary>
        /// Offsets the entity.
        /// </summary>
        /// <param name="source">The source object base.</param>
        /// <param name="importJournalEntryOnly">Whether this should be only recorded as a journal entry.</param>
        protected virtual void OffsetEntity(ISourceEntity source, bool importJournalEntryOnly)
        {
        }

        /// <summary>
        /// Gets a value indicating whether the entire transaction can be discarded if failed if validation is failed.
        /// </summary>
        protected virtual bool CanDiscardTransaction
        {
            get { return false; }
        }

        /// <summary>
        /// Gets the mapper with the input mapper name.
        /// </summary>
        /// <param name="mapperType">The input mapping type.</param>
        /// <returns>Returns the mapper.</returns>
        protected ReadOnlyDictionary<IIndexItem, IIndexItem> GetMapper(MapperType mapperType)
        {
            // The first mapper of the requested type is used, and null is returned when none is
            // configured; callers that chain Where on the result need that mapper to exist.
            var mapper = this.Mappers.Where(m => m.Type == mapperType).FirstOrDefault();

            if (mapper == null)
            {
                return null;
            }

            return mapper.Mappings;
        }

        /// <summary>
        /// Gets the mapped default account name.
        /// G_DEFAULT_ACCT:Receivable
        /// </summary>
        /// <param name="defaultAccountName">Must start with G_DEFAULT_ACCT</param>
        /// <returns>Returns the default account name.</returns>
        protected string GetMappedDefaultAccount(string defaultAccountName)
        {
            // Receivable
            KeyValuePair<IIndexItem, IIndexItem> mapping = this.GetMapper(MapperType.DefaultAccounts).Where(m =>
                (m.Key == null ? null : m.Key.Key) == defaultAccountName).FirstOrDefault();

            // FirstOrDefault on a dictionary yields a pair with null key and value when nothing
            // matches, so a null Value means no mapping.
            if (mapping.Value == null)
            {
                return null;
            }

            return mapping.Value.Key;
        }

        /// <summary>
        /// Gets the mapped control name
        /// </summary>
        /// <param name="accountId">The input account identifier.</param>
        /// <returns>Returns the control name.</returns>
        protected string GetMappedControlName(string accountId)
        {
            // M50 default for AP
            if (accountId == LinkedAccounts.DefaultAccountPayable ||
                accountId == LinkedAccounts.DefaultPayablePrepaymentAndPrepaid)
            {
                // The payable and payable-prepayment defaults share one control name, as do the
                // two receivable defaults below, so they never need a mapping entry.
                return "TRADE_CREDITORS";
            }

            // S50 default for AR
            if (accountId == LinkedAccounts.DefaultAccountReceivable ||
                accountId == LinkedAccounts.DefaultReceivableDepositsAndPrepaid)
            {
                return "TRADE_DEBTORS";
            }

            // Other account types exported as CONTROL_ACCOUNT
            KeyValuePair<IIndexItem, IIndexItem> mapping = this.GetMapper(MapperType.ControlAccounts).Where(m =>
                (m.Value == null ? null : m.Value.Key) == accountId).FirstOrDefault();

            // The lookup is reversed here: the match is on the mapped target key, and the control
            // name comes from the source item's "Value" tag.
            if (mapping.Key == null)
            {
                return null;
            }

            return mapping.Key.TagValue("Value");
        }

        /// <summary>
        /// Gets the list of new control account names.
        /// </summary>
        /// <returns>Returns a list of new account names.</returns>
        protected List<string> GetNewControlAccountNames()
        {
            // "CREATENEW" as a target marks an account to be created, and the source item's
            // "Value" tag names it.
            return this.GetMapper(MapperType.ControlAccounts).Where(m =>
                    "CREATENEW".Equals((m.Value == null ? null : m.Value.Key))).Select(m => m.Key.TagValue("Value")).ToList();
        }

        /// <summary>
        /// Gets the list of new default account names.
        /// </summary>
        /// <returns>Returns a list of new account names.</returns>
        protected List<string> GetNewDefaultAccountNames()
        {
            // Default accounts take their new names from the "Description" tag instead of "Value".
            return this.GetMapper(MapperType.DefaultAccounts).Where(m =>
                    "CREATENEW".Equals((m.Value == null ? null : m.Value.Key))).Select(m => m.Key.TagValue("Description")).ToList();
        }

        /// <summary>
        /// Verifies if the account Id already exists in the Scheme Mapper or Exported Ledger Accounts
        /// </summary>
        /// <param name="accountId">The account identifier.</param>
        /// <returns>Returns a value indicating whether the account exists.</returns>
        protected bool AccountIdExists(string accountId)
        {
            KeyValuePair<IIndexItem, IIndexItem> mapping = this.GetMapper(MapperType.NominalCodes)
                .Where(m => (m.Key == null ? null : m.Key.Key) == accountId).FirstOrDefault();
            // An id found in the scheme mapper counts as existing even if no ledger account has
            // been exported for it yet.
            if (mapping.Key != null)
            {
                return true;
            }
            // The exported accounts are compared by display nominal code, not by id.
            return Entity.business.ledger_accounts.Where(m => m.nominal_code == Global.GetAccountNoDisplayName(accountId)).FirstOrDefault() != null;
        }
        /// <summary>
        /// Verifies the input string and returns the ledger account id
        /// </summary>
        /// <param name="id">The current ledger account</param>
        /// <returns>Returns the correct ledger account id. Returns default if input is invalid</returns>
        protected string GetLedgerAccountId(string id)
        {
            // Blank input returns null, not a default id.
            if (string.IsNullOrWhiteSpace(id))
            {
                return null;
            }

            id = ConvertHelper.GetLedgerAccountNumber(id);
            
            // Default Account Change
            if (id == LinkedAccounts.DefaultPayablePrepaymentAndPrepaid && 
                LinkedAccounts.DefaultAccountPayable != "0")
            {
                // The prepayment accounts are folded into the main payable or receivable account,
                // unless that account is "0".
                id = LinkedAccounts.DefaultAccountPayable;
            }

            if (id == LinkedAccounts.DefaultReceivableDepositsAndPrepaid &&
                LinkedAccounts.DefaultAccountReceivable != "0")
            {
                id = LinkedAccounts.DefaultAccountReceivable;
            }

            // Substring(0, 3) throws when the converted id is shorter than three characters.
            if (id.Substring(0, 3) == "LA_")
            {
                // The "LA_" prefix is removed before ConvertHelper.GetLedgerAccountId builds the
                // id, so it is not doubled.
                id = id.Substring(3); 
            }
            return ConvertHelper.GetLedgerAccountId(id);
        }

        protected string GetMappedAccountType(string accountId)
        {
            //Search and return the Mapped Account Type
            KeyValuePair<IIndexItem, IIndexItem> mapping = this.GetMapper(MapperType.NominalCodes)
                .Where(m => (m.Key == null ? null : m.Key.Key) == accountId).FirstOrDefault();

            if (mapping.Value == null)
            {
                return null;
            }

            // Returns the "Code" tag of the mapped target, or null when the account is not in the
            // scheme mapper.
            return mapping.Value.TagValue("Code");
        }

        protected string GetMappedTaxProfile(string s50TaxProfileId)
        {
            KeyValuePair<IIndexItem, IIndexItem> mapping = this.GetMapper(MapperType.TaxRatesForCanada).Where(m =>
                (m.Key == null ? null : m.Key.Key) == s50TaxProfileId).FirstOrDefault();

            if (mapping.Value == null)
            {
                return null;
            }

            // Returns the key of the target tax profile, or null when the source profile is not
            // mapped.
            return mapping.Value.Key;
        }

        protected string MapBankAccountTypeId(string aGroup, int aClass, int bankType)
        {
            //In Scheme Mapper, Bank Class are stored as Classes directly under the Group so need to get the Class
            //e.g. Id = "RCA1" Class = 1 Hence its a Bank Class.
            //     Id = "RCA1100" Class = 0 (Hence Not Bank Class)
            AccountCategoryMappingHelper helper = new AccountCategoryMappingHelper();
            AccountCategoryAsset accountCategoryBank = new AccountCategoryAsset();
            AccountCategoryLiability accountCategoryLiability = new AccountCategoryLiability();

            string s50AccountClass = helper.GetS50AccountClass(aGroup, aClass);

            // Liability classes 1 and 2 are loans; this check comes first because the asset checks
            // below compare against the same class description string.
            if (aGroup == "LIABILITY")
            {
                if (accountCategoryLiability.GetAccountClassDesc(1).Equals(s50AccountClass) ||
                    accountCategoryLiability.GetAccountClassDesc(2).Equals(s50AccountClass))
                {
                    return "LOAN";
                }
            }

            if (accountCategoryBank.GetAccountClassDesc(1).Equals(s50AccountClass))
            {
                return "CASH_IN_HAND";
            }

            if (accountCategoryBank.GetAccountClassDesc(2).Equals(s50AccountClass))
            {
                switch (bankType)
                {
                    // Bank type 0 maps to CHECKING and 1 to SAVINGS; any other value maps to
                    // OTHER.
                    case (int)S50BankAccountType.CHECKING:
                        return "CHECKING";
                    case (int)S50BankAccountType.SAVING:
                        return "SAVINGS";
                    default:
                        return "OTHER";
                }

            }

            if (accountCategoryBank.GetAccountClassDesc(3).Equals(s50AccountClass))
            {
                return "OTHER";
            }

            if (accountCategoryLiability.GetAccountClassDesc(3).Equals(s50AccountClass))
            {
                return "CREDIT_CARD";
            }

            // Classes that match none of the checks fall back to OTHER.
            return "OTHER";
        }

        /// <summary>
        /// Check if Ledger Account is Exported
        /// </summary>
        /// <param name="ledgerAccountId">Input ledger Account</param>
        /// <returns>Returns Boolean value indicating if Ledger Account passed in has been exported</returns>
        protected bool IsLedgerAccountExported(string ledgerAccountId)
        {
            // Matches on the ledger account id; AccountIdExists matches on nominal code.
            return this.Entity.business.ledger_accounts.Any(x => x.id == ledgerAccountId);
        }

        /// <summary>
        /// Create Suspense Bank Account Journal Entry
        /// </summary>
        /// <param name="bankAccountId">The Ledger Account ID</param>
        /// <param name="debitAmount">The Debit amount of the Bank Account</param>      
        /// <param name="referenceId">The Reference No to be created in the JE</param>      
        /// <param name="journalId">The Journal ID</param>      
        /// <param name="dateTime">dateTime</param>      
        protected void CreateSuspenseBankAccountJournalEntry(string bankAccountId, decimal debitAmount, string referenceId, int journalId, DateTime dateTime)
        {
            // No need to create JE if no amount difference
            if (debitAmount == decimal.Zero || string.IsNullOrEmpty(bankAccountId))
            {
                return;
            }

            // Get Ledger Account ID strip off BA_
            string ledgerAccountId = ConvertHelper.GetLedgerAccountId(ConvertHelper.GetBankAccountNumber(bankAccountId));

            // Take the UniSuspensAcct and Convert into Bank Ledger ID
            string suspenseLedgerAccountId = ConvertHelper.GetLedgerAccountId(ConvertHelper.GetBankAccountNumber(ConvertHelper.GetSuspenseBankAccount(Entity)?.id));
           
            // If no suspense bank account is exported the suspense id is empty, and no entry is
            // created.
            CreateSuspenseAccountJE(ledgerAccountId, suspenseLedgerAccountId, debitAmount, referenceId, journalId, dateTime);
        }

        /// <summary>
        /// Create Suspense Ledger Account Journal Entry
        /// </summary>
        /// <param name="ledgerAccountId">The Ledger Account ID with UniSuspensAcct concatenated.</param>
        /// <param name="debitAmount">The Debit amount of the Bank Account</param>      
        /// <param name="referenceId">The Reference No to be created in the JE</param>      
        /// <param name="journalId">The Journal ID</param>      
        /// <param name="dateTime">dateTime</param>      
        protected void CreateSuspenseLedgerAccountJournalEntry(string ledgerAccountId, decimal debitAmount, string referenceId, int journalId, DateTime dateTime)
        {
            // No need to create JE if no amount difference
            if (debitAmount == decimal.Zero || string.IsNullOrEmpty(ledgerAccountId))
            {
                return;
            }

            // Get Mapped Ledger Account ID Input is of the format 
            // LA_W+UnivSuspensAccto (Capitalized Suspense ID)
            string mappedLedgerAccountId = ConvertHelper.GetLedgerAccountIdFromSuspenseAcct(ledgerAccountId);

            //Name of the Mapped Suspense Account e.g. LA_W+UnivSuspensAccto
            string suspenseLedgerAccountId = ConvertHelper.GetSuspenseLedgerAccountId(ledgerAccountId);

            CreateSuspenseAccountJE(mappedLedgerAccountId, suspenseLedgerAccountId, debitAmount, referenceId, journalId, dateTime);
        }

        /// <summary>
        /// Save any Suspense Account Journal Entry.
        /// </summary>
        protected void SaveSuspenseAccountJournalEntry()
        {
            // Nothing is added when no variance was recorded or every variance was zero.
            if (_suspenseJournalEntry?.journal_lines == null || _suspenseJournalEntry.journal_lines.Count == 0)
            {
                return;
            }

            // Add Journal
            ConvertHelper.AddJournalEntry(this.Entity, _suspenseJournalEntry);

            // Clear the reference so that a new Journal Entry can be created to transfer into Suspense Account
            _suspenseJournalEntry = null;
        }

        /// <summary>
        /// Get the Customer ID where its not only the First 8 characters of the unique code, its also the customer does exists.
        /// </summary>
        /// <param name="customerId">The customer ID.</param>
        /// <returns>Customer ID</returns>
        protected string GetVerifyCustomerId(string customerId)
        {
            string contactId = ConvertHelper.GetCustomerId(customerId, null); 

            if (this.Entity.business.contacts != null && this.Entity.business.contacts.Any(x => x.id == contactId))
            {
                return contactId;
            }

            // An unknown or missing customer falls back to the id produced for an empty code, not
            // null; the vendor lookup below does the same.
            return ConvertHelper.GetCustomerId(string.Empty, null); ;
        }

        /// <summary>
        /// Get the Vendor ID where its not only the First 8 characters of the unique code, its also the vendor does exists.
        /// </summary>
        /// <param name="vendorId">The vendor ID.</param>
        /// <returns>Vendor ID</returns>
        protected string GetVerifyVendorId(string vendorId)
        {
            string contactId = ConvertHelper.GetVendorId(vendorId, null);
            if (this.Entity.business.contacts != null && this.Entity.business.contacts.Any(x => x.id == contactId))
            {
                return contactId;
            }

            return Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers.ConvertHelper.GetVendorId(string.Empty, null);
        }

        /// <summary>
        /// Gets the journal number label as prefix.
        /// </summary>
        /// <param name="journalId">The journal identifier.</param>
        /// <returns>Returns the journal number.</returns>
        protected string GetJournalNumLabelAsPrefix(int journalId)
        {
            return ConvertHelper.GetPrefixWithComma(this.GetJournalNumLabel(journalId));
        }

        /// <summary>
        /// Gets the journal number label.
        /// </summary>
        /// <param name="journalId">The journal identifier.</param>
        /// <returns>Returns the journal number label.</returns>
        protected string GetJournalNumLabel(int journalId)
        {
            // Zero means no journal number, which gives an empty label and, for the prefix,
            // whatever GetPrefixWithComma returns for an empty string.
            if (journalId == default(int))
            {
                return string.Empty;
            }

            // Example: journal 42 gives "J42".
            return "J" + journalId;
        }

        /// <summary>
        /// Create Suspense Account Journal Entry
        /// </summary>
        /// <param name="regularLedgerAccountId">The regular Ledger Account ID or Bank Account ID.</param>
        /// <param name="suspenseLedgerAccountId">The suspense Leger Account ID.</param>
        /// <param name="debitAmount">The Debit amount of the Revised Backup from S50</param>
        /// <param name="referenceId">The Reference No to be created in the JE</param>
        /// <param name="dateTime">dateTime</param> 
        /// <param name="journalId">The journal ID</param> 
        private void CreateSuspenseAccountJE(string regularLedgerAccountId, string suspenseLedgerAccountId, decimal debitAmount, string referenceId, int journalId, DateTime dateTime)
        {
            // No need to create JE if no amount difference
            if (debitAmount == decimal.Zero || string.IsNullOrEmpty(regularLedgerAccountId) || string.IsNullOrEmpty(suspenseLedgerAccountId))
            {
                return;
            }

            // The sign decides which side the regular account takes; the suspense line always
            // takes the opposite side with the same absolute amount, so each pair balances.
            // Example: -25.00 credits the regular account 25.00 and debits suspense 25.00.
            bool isDebitAmount = debitAmount > decimal.Zero;
            int journalLineCounter;

            // Create Journal Entry if First Variance
            if (this._suspenseJournalEntry == null)
            {
                this._suspenseJournalEntry = new Journal();

                // The ID of the Journal entry is based on the journalId, or a suspense counter if there is none
                string journalNum = string.Empty;
                if (journalId != default(int))
                {
                    journalNum = journalId.ToString();
                }
                else
                {
                    // The counter is static, so "S" numbers keep rising across all importer
                    // instances and records in the process, which keeps the generated journal ids
                    // distinct when no journal number exists. Example: three such entries give S0,
                    // S1 and S2.
                    journalNum = "S" + _suspenseJournalEntryCounter++;
                }

                // The ".SUS" suffix sets the suspense entry apart from the journal it balances,
                // which can share the same number and date.
                this._suspenseJournalEntry.id = ConvertHelper.GetJournalId(journalNum, dateTime) + ".SUS";
                this._suspenseJournalEntry.date = GetDate(dateTime);
                // Only the reference of the first variance is used for the whole entry.
                this._suspenseJournalEntry.reference = referenceId + string.Format(" ({0})", ResourceUtil.GetString("SuspenseAccount"));
                this._suspenseJournalEntry.journal_lines = new List<JournalLine>();
            }

            // Line numbers continue from the lines already present, so the second variance in one
            // entry gets lines 3 and 4, not 1 and 2 again.
            journalLineCounter = this._suspenseJournalEntry.journal_lines.Count + 1;

            // Regular Ledger Account Journal Line
            JournalLine journalLine = new JournalLine
            {
                id = ConvertHelper.GetLineNumberId(this._suspenseJournalEntry.id, journalLineCounter++.ToString()),
                ledger_account_id = this.GetLedgerAccountId(regularLedgerAccountId),
                credit = !isDebitAmount ? Math.Abs(debitAmount) : decimal.Zero,
                debit = isDebitAmount ? Math.Abs(debitAmount) : decimal.Zero,
            };

            // Suspense Ledger Account Journal Line
            JournalLine suspenseAccountJournalLine = new JournalLine
            {
                id = ConvertHelper.GetLineNumberId(this._suspenseJournalEntry.id, journalLineCounter++.ToString()),
                ledger_account_id = this.GetLedgerAccountId(suspenseLedgerAccountId),
                credit = isDebitAmount ? Math.Abs(debitAmount) : decimal.Zero,
                debit = !isDebitAmount ? Math.Abs(debitAmount) : decimal.Zero,
            };

            this._suspenseJournalEntry.journal_lines.Add(journalLine);
            this._suspenseJournalEntry.journal_lines.Add(suspenseAccountJournalLine);
        }
        /// <summary>
        /// A missing date gives null, not an empty string.
        /// </summary>
        protected string GetDate(DateTime? date)
        {
            if (!date.HasValue)
            {
                return null;
            }

            // Handle this here
            return date.Value.ToString(BelviVanImportHelper.DateFormat);
        }
    }
}
