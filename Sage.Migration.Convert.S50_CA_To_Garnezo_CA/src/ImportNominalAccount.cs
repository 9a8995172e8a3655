/*
 * Turns each source nominal account into target ledger records. Every account gets a ledger
 * account. It then gets either a bank account with a bank opening balance or a signed line in the
 * shared nominal opening-balance journal. Trade debtor and creditor control accounts also get a
 * zero-balance offset account. ResetEntities must create the per-entity buffers before
 * ProcessEntity fills them, and SaveEntity then appends those buffers to Entity.business. The
 * first account processed also creates the ledger list and adds generated control and default
 * accounts, which take numbers from a static counter and write ids into Global.LinkedAccounts and
 * the business settings. An incoming account whose ledger id already exists gets no second ledger
 * account; its name may be folded into the existing one and its balance is added to the existing
 * journal line.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Resources = Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using xmlImport = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Utility;
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Subclass of ImportEntityBase that supplies the per-entity hooks for reset, precondition
    /// check, processing and saving. Instance fields hold the per-entity buffers, the cached
    /// generated accounts and the default-bank flags. The counter for generated account numbers is
    /// static and shared by every instance.
    /// </summary>
    public class ImportNominalAccount : ImportEntityBase
    {
        /// <summary>
        /// Buffers for the entity being converted. Each is replaced by ResetEntities and copied
        /// into Entity.business by SaveEntity, so anything added to them reaches the output only
        /// when SaveEntity runs afterwards.
        /// </summary>
        private List<xmlImport.BankAccount> _bankAccountList;
        private List<xmlImport.BankOpeningBalances> _bankAccountOpeningBalanceList;
        /// <summary>
        /// Holds converted, generated and offset ledger accounts alike. On the first entity it also
        /// receives every generated control and default account, so that entity's buffer can hold
        /// many more accounts than one.
        /// </summary>
        private List<xmlImport.LedgerAccounts> _ledgerAccountList;
        private List<xmlImport.OpeningBalanceJournalLine> _nominalAccountOpeningBalanceList;
        /// <summary>
        /// Generated control accounts keyed by nominal_code. It stays null until NewControlAccounts
        /// is first read, and ResetEntities leaves it alone, so it is built at most once per
        /// instance.
        /// </summary>
        private Dictionary<string, xmlImport.LedgerAccounts> _newControlAccounts;
        private Dictionary<string, xmlImport.LedgerAccounts> _newDefaultAccounts;
        /// <summary>
        /// Names returned by GetNewDefaultAccountNames. NewLedgerAccountForDefaultAccount searches
        /// it to decide whether a partner setting should share the account it is creating.
        /// </summary>
        private List<string> _newDefaultAccountNames;
        /// <summary>
        /// Each flag turns true once the first cash-in-hand or checking bank account has been given
        /// the matching default type. Later accounts of the same bank type get no
        /// default_account_type.
        /// </summary>
        private bool _hasDefaultCash;
        private bool _hasDefaultChequeing;
        /// <summary>
        /// Fixed codes returned by GetTraderOffsetAccount. They do not depend on the source data,
        /// so every run gives the debtor offset and the creditor offset these same codes.
        /// </summary>
        public const string TRADE_DEBTORS_OFFSET_ACCOUNT = "999999910";
        public const string TRADE_CREDITORS_OFFSET_ACCOUNT = "999999920";
        public const string SUSPENSE_BANK_ACCOUNT = "999999990";

        public static int SUSPENSE_ACCOUNT_START = 90000000;
        /// <summary>
        /// Current start for generated account numbers. GetNextAvailableAccountId moves it past
        /// each number it hands out, so it always sits above every number returned so far in this
        /// process. It is public and not readonly, so any code can change it.
        /// </summary>
        public static int OBSOLETE_ACCOUNT_START = 99000000;

        /// <summary>
        /// Built once, on first read, and cached. Reading it mutates Global.LinkedAccounts and adds
        /// offset accounts, so it must be first read only after the ledger lists have been reset.
        /// </summary>
        private Dictionary<string, xmlImport.LedgerAccounts> NewControlAccounts
        {
            get
            {                                                                                                                                         
                // The cache is filled only once. Later reads return the same dictionary even if
                // Global.LinkedAccounts has changed since, so the skip decisions below reflect the
                // linked accounts as they stood on the first read.
                if (_newControlAccounts == null)
                {
                    _newControlAccounts = new Dictionary<string, xmlImport.LedgerAccounts>();
                    // Names are handled in the order GetNewControlAccountNames returns them. Each
                    // recognised name draws a fresh number from GetNextAvailableAccountId, so this
                    // order decides which generated account gets the lower number.
                    foreach (string controlName in GetNewControlAccountNames())
                    {
                        // If the source already links a payable or receivable account, no
                        // replacement control account is created for it.
                        if (controlName == "TRADE_CREDITORS" && Global.LinkedAccounts.DefaultAccountPayable != "0")
                        {
                            continue;
                        }
                        
                        // A linked receivable value other than "0" counts as an existing control
                        // account here. The same test is used for payables above.
                        if (controlName == "TRADE_DEBTORS" && Global.LinkedAccounts.DefaultAccountReceivable != "0")
                        {
                            continue;
                        }
                        
                        xmlImport.LedgerAccounts ledgerAccount = NewLedgerAccountForControlName(controlName);
                        // An unknown control name yields null, which is reported as an error and
                        // skipped so the remaining names are still processed.
                        if (ledgerAccount == null)
                        {
                            Status.Error(StatusArea.ConvertNominalAccount, Resources.ResourceUtil.GetString("ErrorReport_CannotFindControlAccount"));
                        }
                        else if (!_newControlAccounts.ContainsKey(ledgerAccount.nominal_code))
                        {
                            // Entries are keyed by nominal_code, and a code already present keeps
                            // its first account. A later account with the same code is dropped,
                            // and it also gets no linked-default update or offset account, because
                            // those steps sit inside this branch.
                            _newControlAccounts.Add(ledgerAccount.nominal_code, ledgerAccount);

                            // A newly created trade control account becomes the linked default. It
                            // also gets its offset account straight away, because it never passes
                            // through ProcessEntity.
                            if (controlName == "TRADE_CREDITORS" && Global.LinkedAccounts.DefaultAccountPayable == "0")
                            {
                                // Once this is written, DefaultAccountPayable no longer reads "0".
                                // The warnings and merge checks in SetLedgerAccountDetail then
                                // compare source ids against this generated ledger id.
                                Global.LinkedAccounts.DefaultAccountPayable = ledgerAccount.id;                                                    
                                // The offset ledger account and its journal line go into the
                                // current entity's buffers during this read. They are therefore
                                // listed before the control accounts that AddNewControlAccounts
                                // adds once the dictionary is returned.
                                AddOffsetAccount(ledgerAccount, false);                                
                            }

                            if (controlName == "TRADE_DEBTORS" && Global.LinkedAccounts.DefaultAccountReceivable == "0")
                            {
                                Global.LinkedAccounts.DefaultAccountReceivable = ledgerAccount.id;                                                    
                                // Passing true makes the offset a CURRENT_ASSETS account. The
                                // creditor branch above passes false, which gives
                                // CURRENT_LIABILITY.
                                AddOffsetAccount(ledgerAccount, true);
                            }
                        }                        
                    }
                }
                return _newControlAccounts;
            }
        }

        /// <summary>
        /// Built once, on first read. _newDefaultAccountNames is filled here before any account is
        /// created, because NewLedgerAccountForDefaultAccount checks it for related settings.
        /// </summary>
        private Dictionary<string, xmlImport.LedgerAccounts> NewDefaultAccounts
        {
            get
            {
                if (_newDefaultAccounts == null)
                {
                    _newDefaultAccounts = new Dictionary<string, xmlImport.LedgerAccounts>();
                    _newDefaultAccountNames = GetNewDefaultAccountNames();
                    foreach (string defaultAccountName in _newDefaultAccountNames)
                    {
                        // Besides returning an account, each call may write one or more
                        // business_settings ids, and later names test those settings. The list
                        // order therefore decides which setting creates an account and which
                        // partner settings only point at it.
                        xmlImport.LedgerAccounts ledgerAccount = NewLedgerAccountForDefaultAccount(defaultAccountName);
                        if (ledgerAccount != null && !_newDefaultAccounts.ContainsKey(ledgerAccount.nominal_code))
                        {
                            _newDefaultAccounts.Add(ledgerAccount.nominal_code, ledgerAccount);
                        }
                    }
                }
                return _newDefaultAccounts;
            }
        }

        /// <summary>
        /// Maps a control name to its fixed offset code. Any other name, null included, reaches the
        /// default case and gives null. For example, "TRADE_DEBTORS" gives
        /// TRADE_DEBTORS_OFFSET_ACCOUNT, while "TAX_LIABILITY" gives null.
        /// </summary>
        public static string GetTraderOffsetAccount(string controlName)
        {
            switch (controlName)
            {
                case "TRADE_DEBTORS":
                    return TRADE_DEBTORS_OFFSET_ACCOUNT;                    
                case "TRADE_CREDITORS":
                    return TRADE_CREDITORS_OFFSET_ACCOUNT;                    
                default:
                    return null;
            }
        }

        #region overridable

        protected override void ResetEntities()
        {
            // Fresh lists for each entity, so SaveEntity appends only what this entity produced.
            // The generated-account caches, the default-bank flags and the static number counter
            // are left alone and carry over from one entity to the next.
            _bankAccountList = new List<xmlImport.BankAccount>();
            _bankAccountOpeningBalanceList = new List<xmlImport.BankOpeningBalances>();
            _ledgerAccountList = new List<xmlImport.LedgerAccounts>();
            _nominalAccountOpeningBalanceList = new List<xmlImport.OpeningBalanceJournalLine>();
        }

        protected override void VerifyPreCondition(UK.ZALVADOR.S50.Migration.Common.ISourceEntity source)
        {
            // A source that is not a NominalAccount passes without any check; ProcessEntity
            // returns false for it as well.
            NominalAccount data = source as NominalAccount;
            if (data == null)
            {
                return;
            }

            // Multi-currency accounts are rejected only when they carry a nonzero balance;
            // zero-balance ones convert normally.
            if (data.UseMultiCurrency && data.Balance != decimal.Zero)
            {
                // Example: a multi-currency account with a balance of 12.50 or of -12.50 is
                // reported here. One with a balance of 0 is not stopped by this check.
                ConvertHelper.ThrowValidationException(data.GetIdentifiableInfo(), Resources.ResourceUtil.GetString("Message_NotSupported_MultiCurrency"), true);
            }
        }

        /// <summary>
        /// This method imports a nominal account from Sage 50 to BelviVan.
        /// 
        /// 1. Add the BelviVan ledger account, then either the bank account with its opening balance
        ///    or the nominal opening balance journal line;
        /// 2. Add a BelviVan offset account for trade debtor and trade creditor control accounts
        /// 
        /// </summary>
        /// <param name="source"></param>
        /// <returns></returns>
        protected override bool ProcessEntity(UK.ZALVADOR.S50.Migration.Common.ISourceEntity source)
        {
            NominalAccount data = source as NominalAccount;

            if (data == null)
            {
                // Returning false is how this method signals that it did nothing. Every
                // NominalAccount, merged or not, leads to a true result.
                return false;
            }

            // This call must come first. On the first entity it creates
            // Entity.business.ledger_accounts together with the generated accounts, and its null
            // result for an id already present is what routes the balance to the journal below.
            xmlImport.LedgerAccounts ledgerAccount = SetLedgerAccountDetail(data);

            // Trade control accounts are never written as bank accounts, even if their mapped type
            // is a bank type. Their balance goes to the nominal journal instead.
            if (ledgerAccount != null && 
                ledgerAccount.control_name != "TRADE_CREDITORS" && 
                ledgerAccount.control_name != "TRADE_DEBTORS" &&                 
                IsBankAccount(data))
            {
                // The bank detail and the bank opening balance both take their bank id from
                // ConvertHelper.GetBankAccountId on the same source Id, so the balance points at
                // the bank account just created. No journal line is written for such an account.
                SetBankAccountDetail(data);
                SetBankAccountOpeningBalance(data);                              
            }
            else
            {
                // Also reached when the ledger account was merged into an existing one (null), so
                // that the balances combine into a single journal line.
                SetNominalAccountOpeningBalance(data);
            }

            if (ledgerAccount == null) 
            { 
                return true;
            }

            // Both flags come from the control_name that SetLedgerAccountDetail set on the account
            // it just built, not from the source account itself.
            bool isTradeCreditorAcct = ledgerAccount.control_name == "TRADE_CREDITORS";
            bool isTradeDebitorAcct =  ledgerAccount.control_name == "TRADE_DEBTORS";

            if (isTradeCreditorAcct || isTradeDebitorAcct)
            {
                AddOffsetAccount(ledgerAccount, isTradeDebitorAcct);                
            }            

            return true;
        }

        private void AddOffsetAccount(xmlImport.LedgerAccounts ledgerAccount, bool isTradeDebitorAcct)
        {
            // A synthetic source account is built so the offset goes through the same
            // SetLedgerAccountDetail and SetNominalAccountOpeningBalance path as real accounts,
            // including validation and buffering for the current entity. Its AccountGroup is left
            // unset.
            NominalAccount offsetLedgerAccount = new NominalAccount();
            // GetTraderOffsetAccount returns null for other control names, and ToInt would then
            // act on null. Only call this for TRADE_DEBTORS or TRADE_CREDITORS.
            string offsetAccountNo = GetTraderOffsetAccount(ledgerAccount.control_name);
            // Id and AccountNo both come from the fixed code. The offset's ledger id, nominal code
            // and journal line id are then derived from that code just as for any converted
            // account.
            offsetLedgerAccount.Id = offsetAccountNo.ToInt();
            offsetLedgerAccount.AccountNo = offsetAccountNo;            
            // Offset accounts start at zero, but they still get a journal line so that one exists
            // for the fixed offset code.
            offsetLedgerAccount.Balance = decimal.Zero;
            // Example: TRADE_CREDITORS becomes "TRADE CREDITORS" followed by the localized
            // SuspenseAccount text in parentheses.
            offsetLedgerAccount.Name = ledgerAccount.control_name.Replace("_", " ") + string.Format(" ({0})", Resources.ResourceUtil.GetString("SuspenseAccount"));
            string ledgerAccountTypeId = isTradeDebitorAcct ? "CURRENT_ASSETS" : "CURRENT_LIABILITY";
            // The explicit type replaces the mapped type inside SetLedgerAccountDetail. If the
            // offset's ledger id is already present there, that call returns null and the existing
            // account is kept, while the journal step below still runs.
            SetLedgerAccountDetail(offsetLedgerAccount, ledgerAccountTypeId);
            // With a zero balance, isDebit is false whatever the group, so the journal line
            // receives an amount of zero.
            SetNominalAccountOpeningBalance(offsetLedgerAccount);
        }

        /// <summary>
        /// This method saves all the accounts and opening balances that were created for the entity
        /// </summary>
        /// <param name="source"></param>
        protected override void SaveEntity(UK.ZALVADOR.S50.Migration.Common.ISourceEntity source)
        {
            // Everything gathered for this entity is appended to the shared business object. The
            // lists are recreated in ResetEntities, so each entity is added once.
            if (_bankAccountList != null)
            {
                // Each setter creates its Entity.business collection before it adds to its buffer,
                // so a non-empty buffer always has a target collection to go into.
                foreach (xmlImport.BankAccount bankAccount in _bankAccountList)
                {
                    Entity.business.bank_accounts.Add(bankAccount);
                }
            }

            if (_bankAccountOpeningBalanceList != null)
            {
                foreach (xmlImport.BankOpeningBalances bankOpeningBalance in _bankAccountOpeningBalanceList)
                {
                    Entity.business.bank_opening_balances.Add(bankOpeningBalance);
                }
            }

            if (_ledgerAccountList != null)
            {
                foreach (xmlImport.LedgerAccounts ledgerAccount in _ledgerAccountList)
                {
                    // Buffer order is kept. On the first entity the offset accounts come first,
                    // then the generated control accounts, then the default accounts, and that
                    // entity's own ledger account comes last.
                    Entity.business.ledger_accounts.Add(ledgerAccount);
                }
            }

            if (_nominalAccountOpeningBalanceList != null)
            {
                foreach (xmlImport.OpeningBalanceJournalLine openingbalance in _nominalAccountOpeningBalanceList)
                {
                    // Journal lines are appended in processing order. Merged lines are never
                    // buffered, because SetNominalAccountOpeningBalance has already updated them
                    // in place.
                    Entity.business.nominal_opening_balances.journal_lines.Add(openingbalance);
                }
            }
        }

        #endregion

        #region bank account methods

        private bool IsBankAccount(NominalAccount data)
        {
            // The decision rests on the mapped account type for the source Id, not on whether bank
            // details exist. A bank-typed account with no details still gets a bank account record
            // that carries only its name.
            return BelviVanImportHelper.IsNominalAccountBankAccoutType(GetMappedAccountType(data.Id.ToStr()));
        }

        private bool HasBankDetails(NominalAccount data)
        {
            // Any one of transit number, account number, branch name or the credit-card flag is
            // enough. A bank name alone is not, so an account that has only BankName set gets
            // neither address nor contact.
            return !String.IsNullOrEmpty(data.TransitNumber)
                || !String.IsNullOrEmpty(data.BankAccountNum)
                || !String.IsNullOrEmpty(data.BranchName)
                || data.IsCreditCard;
        }

        /// <summary>
        /// This method sets the Bank Account proper. 
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        private void SetBankAccountDetail(NominalAccount data)
        {
            if (Entity.business.bank_accounts == null)
            {
                Entity.business.bank_accounts = new List<xmlImport.BankAccount>();
            }

            // The id comes from the source Id and the nominal code from the display form of
            // AccountNo, the same inputs SetLedgerAccountDetail uses, so the bank account lines up
            // with its ledger account.
            xmlImport.BankAccount bankAccount = new xmlImport.BankAccount
            {
                id = ConvertHelper.GetBankAccountId(data.Id.ToString()),
                nominal_code = Global.GetAccountNoDisplayName(data.AccountNo),               
                bank_account_type_id = MapBankAccountTypeId(data.AccountGroup, data.AccountClass, data.AccountType)
            };

            // Only the first checking account becomes the default current account, and only the
            // first cash-in-hand account becomes the default cash account. The flags are not reset
            // between entities.
            if (!_hasDefaultChequeing && bankAccount.bank_account_type_id.Equals("CHECKING"))
            {
                // Example: with two checking accounts and one cash account in source order, the
                // first checking account becomes CURRENT and the cash account becomes CASH. The
                // second checking account gets no default type.
                bankAccount.default_account_type = "CURRENT";
                _hasDefaultChequeing = true;
            }
            else if (!_hasDefaultCash && bankAccount.bank_account_type_id.Equals("CASH_IN_HAND"))
            {
                bankAccount.default_account_type = "CASH";                
                _hasDefaultCash = true;
            }

            // The details object always carries the account name. The account number, address and
            // contact are added only when HasBankDetails is true.
            xmlImport.BankAccountDetails bankAccountDetail = new xmlImport.BankAccountDetails();
            bankAccountDetail.account_name = data.Name;
            bankAccount.bank_account_details = bankAccountDetail;

            // Address and contact are attached only when some bank detail or the credit-card flag
            // exists; otherwise only the account name is set.
            if (HasBankDetails(data))
            {
                bankAccountDetail.account_number = data.BankAccountNum;

                xmlImport.BankAccountAddress address = new xmlImport.BankAccountAddress { name = data.BankName };
                // Address and contact are each validated as soon as they are built and before they
                // are attached, with the source account number as the reported context.
                Validate(address, data.AccountNo, true, true);

                xmlImport.BankAccountContact contact = new xmlImport.BankAccountContact { name = data.BranchName };
                Validate(contact, data.AccountNo, true, true);

                bankAccount.bank_account_details = bankAccountDetail;
                bankAccount.main_address = address;                
                bankAccount.main_contact_person = contact;                
            }

            // The details and the bank account are validated last, after every optional part has
            // been filled in, so validation sees the final objects.
            Validate(bankAccountDetail, data.AccountNo, true, true);
            Validate(bankAccount, data.AccountNo, true, true);

            // The record is only buffered here. It reaches Entity.business.bank_accounts when
            // SaveEntity runs.
            _bankAccountList.Add(bankAccount);
        }

        #endregion

        #region ledger accounts

        /// <summary>
        /// Process a ledger account 
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        private xmlImport.LedgerAccounts SetLedgerAccountDetail(NominalAccount data, string ledgerAccountTypeId = null)
        {
            // Linked account settings hold ids as strings, so the source Id is compared in string
            // form. A prepayment account whose id equals the payable account's id raises no
            // warning.
            if (data.Id.ToStr() == Global.LinkedAccounts.DefaultPayablePrepaymentAndPrepaid &&
                Global.LinkedAccounts.DefaultPayablePrepaymentAndPrepaid != Global.LinkedAccounts.DefaultAccountPayable)
            {
                // Note - we still need to create this account it just doesn't appear in the A/P Control Account
                Status.Warn(StatusArea.ConvertNominalAccount,
                    string.Format(Resources.ResourceUtil.GetString("#ErrorReport_AccountPayableWarn#"),
                                  Global.GetAccountNoDisplayName(data.AccountNo),
                                  data.Name,
                                  Global.GetAccountNoDisplayName(Global.LinkedAccounts.DefaultAccountPayable)));
                
            }

            if (data.Id.ToStr() == Global.LinkedAccounts.DefaultReceivableDepositsAndPrepaid &&
                Global.LinkedAccounts.DefaultReceivableDepositsAndPrepaid != Global.LinkedAccounts.DefaultAccountReceivable)
            {
                // Note - we still need to create this account it just doesn't appear in the A/R Control Account
                Status.Warn(StatusArea.ConvertNominalAccount,
                    string.Format(Resources.ResourceUtil.GetString("#ErrorReport_AccountReceivableWarn#"),
                                  Global.GetAccountNoDisplayName(data.AccountNo),
                                  data.Name,
                                  Global.GetAccountNoDisplayName(Global.LinkedAccounts.DefaultAccountReceivable)));
                
            }

            // The ledger list is created lazily on the first account processed. Control and
            // default accounts are therefore added exactly once, and ahead of every converted
            // account.
            if (Entity.business.ledger_accounts == null)
            {
                Entity.business.ledger_accounts = new List<xmlImport.LedgerAccounts>();
                // Control accounts are added before default accounts. Both sets therefore come
                // ahead of this account in _ledgerAccountList, and the generated numbers are drawn
                // for control names first.
                AddNewControlAccounts();
                AddNewDefaultAccounts();
            }

            // A source whose ledger id already exists never gets a second ledger account. The
            // rename block below runs only when at least one linked pair holds different ids. When
            // both pairs are equal, the existing account stays unchanged and null is still
            // returned.
            if (BelviVanImportHelper.HasAccount(Entity, GetLedgerAccountId(data.Id.ToStr())))
            {

                // When either linked receivable or payable account is shared with its
                // deposit/prepayment account, the two source accounts collapse onto one ledger
                // account. The existing account is renamed to carry both codes and names, and no
                // second ledger account is made.
                if (Global.LinkedAccounts.DefaultAccountReceivable != Global.LinkedAccounts.DefaultReceivableDepositsAndPrepaid ||
                    Global.LinkedAccounts.DefaultAccountPayable != Global.LinkedAccounts.DefaultPayablePrepaymentAndPrepaid)
                {
                    // First() throws if no match exists; HasAccount above has just confirmed that
                    // the id is present.
                    xmlImport.LedgerAccounts existingAccount = Entity.business.ledger_accounts.First(x => x.id == GetLedgerAccountId(data.Id.ToStr()));
                    // Example of the first form: an incoming payable account 2200 named "Payables"
                    // meets an existing account 2300 named "Prepayments". The existing account
                    // becomes "Payables (& 2300 - Prepayments)" and takes code 2200 in its display
                    // form.
                    string title = "{0} (& {1} - {2})";
                    // The control account takes the incoming code, GIFI code, control name and
                    // type. The name of the account already present is kept inside the "(& code -
                    // name)" suffix.
                    if (data.Id.ToStr() == Global.LinkedAccounts.DefaultAccountPayable || data.Id.ToStr() == Global.LinkedAccounts.DefaultAccountReceivable)
                    {
                        string name = string.Format(title, data.Name, existingAccount.nominal_code, existingAccount.name);
                        existingAccount.name = name;
                        existingAccount.display_name = name;
                        // The code is replaced only after the name has been built, because the
                        // name uses the existing code.
                        existingAccount.nominal_code = Global.GetAccountNoDisplayName(data.AccountNo); 
                        // A blank GIFI code on the incoming account leaves the existing account's
                        // GIFI code as it was.
                        if (!string.IsNullOrEmpty(data.GifiCode))
                        {
                            existingAccount.gifi_code = data.GifiCode;                         
                        }
                        existingAccount.control_name = BelviVanImportHelper.GetNonEmpty(GetMappedControlName(data.Id.ToStr()));                        
                        existingAccount.ledger_account_type_id = BelviVanImportHelper.GetNonEmpty(GetMappedAccountType(data.Id.ToStr()));
                    }

                    // For the prepayment/deposit side, the existing account keeps its code. Only
                    // this account's code and name are appended to its title.
                    if (data.Id.ToStr() == Global.LinkedAccounts.DefaultPayablePrepaymentAndPrepaid || data.Id.ToStr() == Global.LinkedAccounts.DefaultReceivableDepositsAndPrepaid)
                    {
                        // Example: an existing "Payables" account that receives prepayment account
                        // 2300 "Prepayments" becomes "Payables (& 2300 - Prepayments)". If one
                        // source id is both a control and a prepayment or deposit id, both blocks
                        // run in turn.
                        string name = string.Format(title, existingAccount.name, Global.GetAccountNoDisplayName(data.AccountNo), data.Name);
                        existingAccount.name = name;
                        existingAccount.display_name = name;                     
                    }
                }

                // A merged account returns null, so ProcessEntity writes no bank account for it
                // and adds no offset account. Its opening balance is still merged by
                // SetNominalAccountOpeningBalance.
                return null;
            }

            // TwoLetterISOLanguageName never holds a region, so only the "fr" comparison can match
            // here.
            string culture = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();            
            // Example: under a culture whose language is French, NameF fills both name and
            // display_name. Under any other culture, Name is used.
            string tmpName = (culture == "fr" || culture == "fr-ca") ? data.NameF : data.Name;

            // New accounts are always included in the chart. The id is derived from the source Id
            // and the nominal code from AccountNo in display form.
            xmlImport.LedgerAccounts ledgerAccount = new xmlImport.LedgerAccounts
            {
                id = GetLedgerAccountId(data.Id.ToStr()),                
                included_in_chart = true,
                name = tmpName,
                display_name = tmpName,
                nominal_code = Global.GetAccountNoDisplayName(data.AccountNo),
            };

            if (!string.IsNullOrEmpty(data.GifiCode))
            {
                ledgerAccount.gifi_code = data.GifiCode;                         
            }

            // SetAccountVisibility treats any non-null control_name, even an empty one, as a
            // control account. So the value set here decides which visibility switch applies.
            ledgerAccount.control_name = BelviVanImportHelper.GetNonEmpty(GetMappedControlName(data.Id.ToStr()));                        
            // The mapped type comes first; an explicit type from the caller, such as one for an
            // offset account, overrides it.
            ledgerAccount.ledger_account_type_id = GetLedgerAccountType(data);
            
            if (ledgerAccountTypeId != null)
            {
                ledgerAccount.ledger_account_type_id = ledgerAccountTypeId;
            }
                                   
            // Visibility is set after control_name and the type are final, because
            // SetAccountVisibility reads both.
            SetAccountVisibility(ledgerAccount);          
            Validate(ledgerAccount, data.AccountNo, true, true);

            // Only newly built accounts are buffered and returned. The caller reads the returned
            // control_name to choose bank handling and offset accounts.
            _ledgerAccountList.Add(ledgerAccount);
            return ledgerAccount;
        }

        private string GetLedgerAccountType(NominalAccount data)
        {
            if (data == null)
            {
                // A null source gives a null type. The caller's explicit type, when one is given,
                // then still replaces it.
                return null;
            }

            string ledgerAccountTypeId = BelviVanImportHelper.GetNonEmpty(GetMappedAccountType(data.Id.ToStr()));
            // classId is computed but not used in this method.
            string classId = new AccountCategoryMappingHelper().GetS50AccountClass(data.AccountGroup, data.AccountClass);

            // A bank-typed account in the liability group is turned into a line of credit, and a
            // line of credit in the asset group is turned into a bank account, so that the type
            // agrees with the source group.
            if (data.AccountGroup == "LIABILITY" && ledgerAccountTypeId == "BANK")
            {
                return "LINE_OF_CREDIT";
            }
            else if (data.AccountGroup == "ASSET" && ledgerAccountTypeId == "LINE_OF_CREDIT")
            {
                return "BANK";
            }

            // Any other combination returns the mapped type unchanged. For example, an ASSET
            // account mapped to BANK stays BANK, and an account in another group keeps
            // LINE_OF_CREDIT or BANK as mapped.
            return ledgerAccountTypeId;
        }

        private void SetControlAccountVisibility(xmlImport.LedgerAccounts data)
        {
            // An empty control name changes nothing. SetAccountVisibility has already returned
            // before calling this, so such an account keeps whatever flags it had.
            if (String.IsNullOrEmpty(data.control_name))
            {
                return;
            }

            // DRAWINGS_EQUITY and OWN_INVEST get the same flags. Each case sets the same four
            // values that NewLedgerAccountForControlName gives the generated account of that name,
            // so converted and generated control accounts end up alike.
            switch (data.control_name)
            {
                case "BANK_CHARGES_AND_INTEREST":
                    data.visible_in_expenses = true;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = false;
                    break;
                case "DRAWINGS_EQUITY":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = true;
                    break;
                case "OWN_INVEST":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = true;
                    break;
                case "PST_COMMISSION":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = true;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = true;
                    break;
                case "SUSPENSE_CORRECTIONS":
                    data.visible_in_expenses = true;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = false;
                    break;
                default:
                    // Every other control name, such as TRADE_DEBTORS, TRADE_CREDITORS or any tax
                    // name, is hidden in all four places. Unlike the type switch, no control name
                    // keeps its earlier flags.
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = false;
                    break;
            }
        }

        /// <summary>
        /// Any non-null control name takes priority, even an empty one, for which nothing is set.
        /// Types not listed in the switch keep whatever visibility they already have.
        /// </summary>
        private void SetAccountVisibility(xmlImport.LedgerAccounts data)
        {
            // Let the control account take priority                        
            if (data.control_name != null)
            {
                SetControlAccountVisibility(data);
                return;
            }

            // Reached only for accounts without a control name, such as those from
            // CreateNewAccount. Example: an OVERHEADS account is shown in expenses and other
            // payments. A CURRENT_LIABILITY account is not listed and keeps its existing flags.
            switch (data.ledger_account_type_id)
            {
                case "BANK":
                    // Bank Account ledger type (this is not the Bank Account proper)
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = false;
                    break;
                case "SALES":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = true;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = true;
                    break;
                case "OTHER_INCOME":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = true;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = true;
                    break;
                case "DIRECT_EXPENSES":
                    data.visible_in_expenses = true;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = false;
                    break;
                case "EQUITY":
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = false;
                    data.visible_in_other_receipts = false;
                    break;
                case "FIXED_ASSETS":
                case "FUTURE_ASSETS":
                case "CURRENT_ASSETS":
                    // The three asset types are visible in all four places; LINE_OF_CREDIT below
                    // gets the same result.
                    data.visible_in_expenses = true;
                    data.visible_in_sales = true;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = true;
                    break;
                case "FUTURE_LIABILITY":                
                    data.visible_in_expenses = false;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = false;                    
                    data.visible_in_other_receipts = false;
                    break;
                case "LINE_OF_CREDIT":
                    data.visible_in_expenses = true;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = true;
                    data.visible_in_sales = true;                    
                    break;
                case "OVERHEADS":
                    data.visible_in_expenses = true;
                    data.visible_in_sales = false;
                    data.visible_in_other_payments = true;
                    data.visible_in_other_receipts = false;
                    break;
            }
        }

        #endregion

        #region new ledger accounts

        /// <summary>
        /// This method adds all new control accounts. If a control account doesn't exist 
        /// and we create a new account, that account must be available in the NewControlAccounts list
        /// 
        /// If that account does not show up in NewControlAccounts, it will not be created
        /// </summary>
        private void AddNewControlAccounts()
        {
            // On the first call this read builds the dictionary, which also adds the offset
            // accounts and may set the linked payable and receivable defaults. Each account is
            // then reported with its code and name, validated and buffered.
            foreach (KeyValuePair<string, xmlImport.LedgerAccounts> ledgerAccount in NewControlAccounts)
            {
                xmlImport.LedgerAccounts tmpAccount = ledgerAccount.Value;
                Status.Info(StatusArea.ConvertNominalAccount,
                        string.Format(Resources.ResourceUtil.GetString("#ErrorReport_NewControlAccountWarn#"),
                        tmpAccount.nominal_code,
                        tmpAccount.display_name));

                // Visibility is not recomputed here, because the factory already set all four
                // flags for each control name.
                Validate(tmpAccount, tmpAccount.nominal_code, true, true);
                _ledgerAccountList.Add(tmpAccount);
            }
        }

        /// <summary>
        /// This method adds all the new default accounts. A new default account is created when a
        /// default account does not exist in the Sage 50 A/R or A/P setup.
        /// </summary>
        private void AddNewDefaultAccounts()
        {
            foreach (KeyValuePair<string, xmlImport.LedgerAccounts> ledgerAccount in NewDefaultAccounts)
            {
                xmlImport.LedgerAccounts tmpAccount = ledgerAccount.Value;
                Status.Info(StatusArea.ConvertNominalAccount,
                        string.Format(Resources.ResourceUtil.GetString("#ErrorReport_NewDefaultAccountWarn#"),
                        tmpAccount.nominal_code,
                        tmpAccount.display_name));

                // The flags are recomputed from the account type, since these accounts carry no
                // control name.
                SetAccountVisibility(tmpAccount);

                Validate(tmpAccount, tmpAccount.nominal_code, true, true);
                _ledgerAccountList.Add(tmpAccount);
            }
        }

        /// <summary>
        /// This method creates a new Ledger Account for Control Accounts
        /// 
        /// Sage 50 A/R and A/P in the Setup and A/R and A/P payment does not allow all accounts to be 
        /// control accounts. Hence, we need to create a new equivalent account.
        /// </summary>
        /// <param name="controlName"></param>
        /// <returns></returns>
        private xmlImport.LedgerAccounts NewLedgerAccountForControlName(string controlName)
        {
            // id stays empty for a name with no case, so an unknown name draws no number and
            // returns null.
            string id = string.Empty;
            switch (controlName)
            {
                case "BANK_CHARGES_AND_INTEREST":
                    // Every case draws a fresh number and builds both the ledger id, through
                    // GetLedgerAccountId, and the nominal code, through GetAccountNoDisplayName,
                    // from that one number. Name and display name come from a resource keyed by
                    // the control name.
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_BANK_CHARGES_AND_INTEREST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_BANK_CHARGES_AND_INTEREST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = true,
                        visible_in_other_payments = true,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "OVERHEADS"
                    };
                case "DRAWINGS_EQUITY":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_DRAWINGS_EQUITY#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_DRAWINGS_EQUITY#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = true,
                        visible_in_other_receipts = true,
                        visible_in_sales = false,
                        ledger_account_type_id = "EQUITY"
                    };                
                // OPENING_BALANCES is typed OVERHEADS and hidden everywhere. PROFIT_AND_LOSS below
                // is typed EQUITY and is also hidden.
                case "OPENING_BALANCES":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_OPENING_BALANCES#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_OPENING_BALANCES#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "OVERHEADS"  
                    };
                case "OWN_INVEST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_OWN_INVEST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_OWN_INVEST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = true,
                        visible_in_other_receipts = true,
                        visible_in_sales = false,
                        ledger_account_type_id = "EQUITY"
                    };
                case "PROFIT_AND_LOSS":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_PROFIT_AND_LOSS#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_PROFIT_AND_LOSS#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "EQUITY"
                    };
                case "PST_COMMISSION":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_PST_COMMISSION#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_PST_COMMISSION#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = true,
                        visible_in_sales = true,
                        ledger_account_type_id = "SALES"
                    };
                case "SUSPENSE_CORRECTIONS":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_SUSPENSE_CORRECTIONS#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_SUSPENSE_CORRECTIONS#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = true,
                        visible_in_other_payments = true,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "OVERHEADS"
                    };
                // Every tax control name uses CURRENT_LIABILITY and is hidden in all four places.
                case "TAX_LIABILITY":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };
                case "TAX_LIABILITY_GST_HST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY_GST_HST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY_GST_HST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_LIABILITY_QST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY_QST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_LIABILITY_QST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_PURCHASES_GST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_PURCHASES_GST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_PURCHASES_GST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_PURCHASES_QST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_PURCHASES_QST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_PURCHASES_QST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_SALES_BC":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_BC#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_BC#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_SALES_GST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_GST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_GST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),                        
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_SALES_MB":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_MB#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_MB#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()), 
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_SALES_QST":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_QST#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_QST#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TAX_ON_SALES_SK":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_SK#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TAX_ON_SALES_SK#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };
                // TRADE_CREDITORS is a liability and TRADE_DEBTORS below is an asset, the same
                // types AddOffsetAccount gives their offset accounts.
                case "TRADE_CREDITORS":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_CREDITORS#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_CREDITORS#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_LIABILITY"
                    };                
                case "TRADE_DEBTORS":
                    id = GetNextAvailableAccountId();
                    return new xmlImport.LedgerAccounts
                    {
                        id = GetLedgerAccountId(id.ToString()),
                        included_in_chart = true,
                        name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_DEBTORS#"),
                        display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_DEBTORS#"),
                        nominal_code = Global.GetAccountNoDisplayName(id.ToString()),
                        control_name = controlName,
                        visible_in_expenses = false,
                        visible_in_other_payments = false,
                        visible_in_other_receipts = false,
                        visible_in_sales = false,
                        ledger_account_type_id = "CURRENT_ASSETS"
                    }; 
                default:
                    return null;
            }
        }

        /// <summary>
        /// This method determines if we need to create a new account for default accounts
        /// and if it doesn't exist, we create a new ledger account from the template
        /// </summary>
        /// <param name="defaultAccountName"></param>
        /// <returns></returns>
        private xmlImport.LedgerAccounts NewLedgerAccountForDefaultAccount(string defaultAccountName)
        {
            // Names are tested in a fixed else-if order, so one call handles at most one setting.
            // The first setting of each group, and each bank interest setting, always gets a new
            // account. Its partners get one only when their own setting is null or contains
            // "CREATENEW".
            xmlImport.LedgerAccounts ledgerAccount = null;
            
            if (DefaultAccounts.bank_interest_charges_paid_ledger_account_id.Equals(defaultAccountName))
            {
                // Creating any default account consumes one step of the static counter, even when
                // the account later turns out to serve several settings.
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_bank_interest_charges_paid_ledger#"), "OVERHEADS");
                // The setting receives the new account's ledger id. That is the same account
                // AddNewDefaultAccounts later buffers through the NewDefaultAccounts cache.
                Entity.business.business_settings.bank_interest_charges_paid_ledger_account_id = ledgerAccount.id;
            }
            else if (DefaultAccounts.bank_interest_received_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_bank_interest_received_ledger#"), "SALES");
                Entity.business.business_settings.bank_interest_received_ledger_account_id = ledgerAccount.id;  
            }
            else if (DefaultAccounts.carriage_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_other_receipt_ledger#"), "SALES");
                Entity.business.business_settings.carriage_ledger_account_id = ledgerAccount.id;
                // When the paired setting also needs a new account, it is pointed at this one
                // account rather than given a second one. The later branch for that pair then
                // finds a non-null setting and is skipped, provided the id does not contain
                // "CREATENEW".
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.other_receipt_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.other_receipt_ledger_account_id = ledgerAccount.id;
                }
            }
            else if (DefaultAccounts.other_receipt_ledger_account_id.Equals(defaultAccountName)
                && (Entity.business.business_settings.other_receipt_ledger_account_id == null
                    || Entity.business.business_settings.other_receipt_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_other_receipt_ledger#"), "SALES");
                Entity.business.business_settings.other_receipt_ledger_account_id = ledgerAccount.id;                
            }

            else if (DefaultAccounts.customer_receipt_discount_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_sales_discount_ledger#"), "SALES");
                Entity.business.business_settings.customer_receipt_discount_ledger_account_id = ledgerAccount.id;
                // Same sharing rule for the sales discount setting: when it is also listed, it
                // points at the customer receipt discount account.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.sales_discount_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.sales_discount_ledger_account_id = ledgerAccount.id;
                }   
            }
            else if (DefaultAccounts.sales_discount_ledger_account_id.Equals(defaultAccountName) 
                && (Entity.business.business_settings.sales_discount_ledger_account_id == null
                    || Entity.business.business_settings.sales_discount_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_sales_discount_ledger#"), "SALES");
                Entity.business.business_settings.sales_discount_ledger_account_id = ledgerAccount.id;                
            }
            
            else if (DefaultAccounts.product_purchase_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_purchase_ledger#"), "OVERHEADS");
                Entity.business.business_settings.product_purchase_ledger_account_id = ledgerAccount.id;
                // The product purchase account can serve up to three settings: its own, other
                // payment and purchase. Each partner joins only if its name is also in
                // _newDefaultAccountNames.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.other_payment_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.other_payment_ledger_account_id = ledgerAccount.id;
                }
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.purchase_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.purchase_ledger_account_id = ledgerAccount.id;
                }
            }
            else if (DefaultAccounts.other_payment_ledger_account_id.Equals(defaultAccountName) 
                && ( Entity.business.business_settings.other_payment_ledger_account_id == null
                    || Entity.business.business_settings.other_payment_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_purchase_ledger#"), "OVERHEADS");
                Entity.business.business_settings.other_payment_ledger_account_id = ledgerAccount.id;
                // When other payment creates its own account, purchase can still share that one if
                // it is also listed.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.purchase_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.purchase_ledger_account_id = ledgerAccount.id;
                }
            }
            else if (DefaultAccounts.purchase_ledger_account_id.Equals(defaultAccountName) && (Entity.business.business_settings.purchase_ledger_account_id == null
                || Entity.business.business_settings.purchase_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_purchase_ledger#"), "OVERHEADS");
                Entity.business.business_settings.purchase_ledger_account_id = ledgerAccount.id;                
            }

            else if (DefaultAccounts.product_sales_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_sales_ledger#"), "SALES");
                Entity.business.business_settings.product_sales_ledger_account_id = ledgerAccount.id;
                // Example: if product sales, sales and service sales all need accounts and product
                // sales comes first, one account serves all three. The later two names then return
                // null because their settings are already filled.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.sales_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.sales_ledger_account_id = ledgerAccount.id;
                }
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.service_sales_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.service_sales_ledger_account_id = ledgerAccount.id;
                } 
            }
            else if (DefaultAccounts.sales_ledger_account_id.Equals(defaultAccountName)
                && (Entity.business.business_settings.sales_ledger_account_id == null
                    || Entity.business.business_settings.sales_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_sales_ledger#"), "SALES");
                Entity.business.business_settings.sales_ledger_account_id = ledgerAccount.id; 
                // A sales account created on its own can still be shared with service sales.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.service_sales_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.service_sales_ledger_account_id = ledgerAccount.id;
                }   
            }
            else if (DefaultAccounts.service_sales_ledger_account_id.Equals(defaultAccountName)
                && (Entity.business.business_settings.service_sales_ledger_account_id == null
                || Entity.business.business_settings.service_sales_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_sales_ledger#"), "SALES");
                Entity.business.business_settings.service_sales_ledger_account_id = ledgerAccount.id;                
            }

            else if (DefaultAccounts.purchase_discount_ledger_account_id.Equals(defaultAccountName))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_purchase_discount_ledger#"), "OVERHEADS");
                Entity.business.business_settings.purchase_discount_ledger_account_id = ledgerAccount.id;
                // Purchase discount shares its account with the vendor payment discount setting
                // when that setting is also listed.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.vendor_payment_discount_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.vendor_payment_discount_ledger_account_id = ledgerAccount.id; 
                }
            }
            else if (DefaultAccounts.vendor_payment_discount_ledger_account_id.Equals(defaultAccountName)
                && (Entity.business.business_settings.vendor_payment_discount_ledger_account_id == null
                    || Entity.business.business_settings.vendor_payment_discount_ledger_account_id.Contains("CREATENEW")))
            {               
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_purchase_discount_ledger#"), "OVERHEADS");
                Entity.business.business_settings.vendor_payment_discount_ledger_account_id = ledgerAccount.id;
            }

            else if (DefaultAccounts.exchange_rate_gains_ledger_account_id.Equals(defaultAccountName))
            {              
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_exchange_rate_ledger#"), "OVERHEADS");
                Entity.business.business_settings.exchange_rate_gains_ledger_account_id = ledgerAccount.id;
                // Exchange-rate gains and losses share one account when both are listed and gains
                // is handled first.
                if (_newDefaultAccountNames.Where(x => DefaultAccounts.exchange_rate_losses_ledger_account_id == x).Count() > 0)
                {
                    Entity.business.business_settings.exchange_rate_losses_ledger_account_id = ledgerAccount.id;
                }
            }
            else if (DefaultAccounts.exchange_rate_losses_ledger_account_id.Equals(defaultAccountName)
                && (Entity.business.business_settings.exchange_rate_losses_ledger_account_id == null
                    || Entity.business.business_settings.exchange_rate_losses_ledger_account_id.Contains("CREATENEW")))
            {
                ledgerAccount = CreateNewAccount(GetNextAvailableAccountId(), Resources.ResourceUtil.GetString("#DefaultAccountName_exchange_rate_ledger#"), "OVERHEADS");
                Entity.business.business_settings.exchange_rate_losses_ledger_account_id = ledgerAccount.id;                
            }
            // Returns null when no branch matches or the paired setting was already filled. The
            // caller skips null.
            return ledgerAccount;
        }

        /// <summary>
        /// This method starts from account # OBSOLETE_ACCOUNT_START and checks if the number exists in BelviVan.
        /// If it doesn't exist, it will return the account number. 
        /// Else, it will keep looking until it finds a free account number. The account numbering increments via 10000
        /// </summary>
        /// <returns></returns>
        private string GetNextAvailableAccountId()
        {
            // The loop reads the static counter rather than a constant, so after the first call it
            // starts where the previous call left off instead of from the initial value.
            int startNumber = OBSOLETE_ACCOUNT_START;

            // This probes in steps of 10000 from the current start until AccountIdExists reports a
            // free number. For example, if 99000000 and 99010000 are taken, 99020000 is returned.
            while (AccountIdExists(startNumber.ToString()))
            {
                startNumber = startNumber + 10000;
            }

            // The static start is moved past the returned number, so the next call begins one step
            // of 10000 further on even when the new account has not been added yet. This keeps
            // back-to-back calls from handing out the same number. Because the field is static,
            // the counter carries over to later instances in the same process.
            OBSOLETE_ACCOUNT_START = startNumber + 10000;
            // Example: the first call in a process, with nothing taken, returns "99000000" and
            // leaves the counter at 99010000. The next call returns 99010000 if that is free and
            // moves the counter to 99020000.
            return startNumber.ToString();
        }

        #endregion

        #region Bank Account Opening Balance

        /// <summary>
        /// This method sets the Bank account (the bank account itself) opening (debit/credit) balance. 
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        private void SetBankAccountOpeningBalance(NominalAccount data)
        {
            if (Entity.business.bank_opening_balances == null)
            {
                Entity.business.bank_opening_balances = new List<xmlImport.BankOpeningBalances>();
            }

            xmlImport.BankOpeningBalances openingBalance = new xmlImport.BankOpeningBalances();
            // The id uses the BNK prefix with the source Id, giving each bank account one
            // opening-balance record.
            openingBalance.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.BNK, data.Id.ToStr());

            // This is the same bank id SetBankAccountDetail gave the bank account, which is what
            // links the balance to it.
            openingBalance.bank_account_id = ConvertHelper.GetBankAccountId(data.Id.ToString());

            // We don't get a balance date from Sage 50
            openingBalance.date = BelviVanImportHelper.GetOpeningBalanceDate();

            // Debit when a debit-type account is positive or a credit-type account is negative.
            // Example: a liability at -500 becomes a debit of 500. Zero falls to credit 0.
            bool isDebit = Sage50Helper.IsAccountDebitType(data.AccountGroup) && data.Balance > 0 || !Sage50Helper.IsAccountDebitType(data.AccountGroup) && data.Balance < 0;

            // Both fields are non-negative, and at most one of them is nonzero. Example: a
            // debit-type account at 300 gives debit 300 and credit 0, while a debit-type account
            // at -75 gives credit 75 and debit 0.
            openingBalance.credit = isDebit ? 0 : Math.Abs(data.Balance);
            openingBalance.debit = isDebit ? Math.Abs(data.Balance) : 0;

            // Validation reports GetIdentifiableInfo as its context rather than the bare account
            // number.
            Validate(openingBalance, data.GetIdentifiableInfo(), true, true);
            _bankAccountOpeningBalanceList.Add(openingBalance);
        }

        private void SetNominalAccountOpeningBalance(NominalAccount data)
        {
            if (Entity.business.nominal_opening_balances == null)
            {
                Entity.business.nominal_opening_balances = new xmlImport.NominalOpeningBalances();
            }

            if (Entity.business.nominal_opening_balances.journal_lines == null)
            {
                Entity.business.nominal_opening_balances.journal_lines = new List<xmlImport.OpeningBalanceJournalLine>();
            }

            xmlImport.OpeningBalanceJournalLine journalLine = null;
            // An existing line for the same ledger account means two source accounts were merged;
            // the balance is added to that line rather than duplicated.
            int obIndex = BelviVanImportHelper.FindOpeningBalanceIndex(Entity, GetLedgerAccountId(data.Id.ToStr()));
            bool isNewJournalLine = false;
            if (obIndex < 0)
            {
                journalLine = new xmlImport.OpeningBalanceJournalLine { credit = 0.0M, debit = 0.0M };
                // The line id is built from the ledger account number with the JNL prefix. Two
                // source accounts that share a ledger account would therefore also share a line
                // id.
                journalLine.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.JNL,
                    ConvertHelper.GetLedgerAccountNumber(GetLedgerAccountId(data.Id.ToStr())));
                isNewJournalLine = true;
            }
            else
            {
                journalLine = Entity.business.nominal_opening_balances.journal_lines[obIndex];
                isNewJournalLine = false;
            }

            // Same debit rule as for bank opening balances, applied here to the source account's
            // group and balance.
            bool isDebit = Sage50Helper.IsAccountDebitType(data.AccountGroup) && data.Balance > 0 || !Sage50Helper.IsAccountDebitType(data.AccountGroup) && data.Balance < 0;

            // Debits are positive and credits negative. Example: an asset of 200 gives +200, and
            // an asset of -200 gives -200.
            decimal balance = isDebit ? Math.Abs(data.Balance) : -Math.Abs(data.Balance);

            // On a merged line the signed amount is applied to a line that already carries the
            // earlier account's amount. Example: a debit-type receivable at 1000 gives +1000, and
            // a credit-type deposit account at 250 then adds -250 to the same line.
            BelviVanImportHelper.AddNominalOpeningBalance(journalLine, balance);
            journalLine.details = data.AccountNotes;
            journalLine.ledger_account_id = GetLedgerAccountId(data.Id.ToString());            
            // Validation runs before the merged description below replaces details, so it sees the
            // account notes.
            Validate(journalLine, data.AccountNo, true, true);

            if (isNewJournalLine)
            {
                // New lines are only buffered here. They join the shared journal when SaveEntity
                // runs.
                _nominalAccountOpeningBalanceList.Add(journalLine);
            }
            else
            {
                // Merged lines get a fixed description that replaces the account notes set above,
                // and they are written back in place.
                journalLine.details = "Merged Opening Balance (Account Receivable and Deposit, Account Payable and Prepayments)";
                Entity.business.nominal_opening_balances.journal_lines[obIndex] = journalLine;
            }

            // The journal date is reset on every call to the same opening-balance date.
            Entity.business.nominal_opening_balances.date = BelviVanImportHelper.GetOpeningBalanceDate();
        }
        #endregion

        #region the make new stuffs

        /// <summary>
        /// Visibility here comes from the default branch of SetControlAccountVisibility, so the
        /// account is hidden everywhere.
        /// </summary>
        public xmlImport.LedgerAccounts CreateNewTradeDebtorAccount(string idNum)
        {
            // Returns the account without adding it to any buffer or list, so the caller must
            // place it. Both the ledger id and the nominal code come from idNum.
            xmlImport.LedgerAccounts ledgerAccount = new xmlImport.LedgerAccounts
            {
                id = GetLedgerAccountId(idNum.ToString()),
                included_in_chart = true,
                name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_DEBTORS#"),
                display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_DEBTORS#"),
                nominal_code = Global.GetAccountNoDisplayName(idNum.ToString()),
                control_name = "TRADE_DEBTORS",
                ledger_account_type_id = "CURRENT_ASSETS"
            };

            SetAccountVisibility(ledgerAccount);
            Validate(ledgerAccount, ledgerAccount.nominal_code, true, true);

            return ledgerAccount;
        }

        public xmlImport.LedgerAccounts CreateNewTradeCreditorAccount(string idNum)
        {
            // Same as the debtor factory, but typed CURRENT_LIABILITY under TRADE_CREDITORS, and
            // it is also not buffered here.
            xmlImport.LedgerAccounts ledgerAccount = new xmlImport.LedgerAccounts
            {
                id = GetLedgerAccountId(idNum.ToString()),
                included_in_chart = true,
                name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_CREDITORS#"),
                display_name = Resources.ResourceUtil.GetString("#ControlAccountName_TRADE_CREDITORS#"),
                nominal_code = Global.GetAccountNoDisplayName(idNum.ToString()),
                control_name = "TRADE_CREDITORS",
                ledger_account_type_id = "CURRENT_LIABILITY"
            };

            SetAccountVisibility(ledgerAccount);
            Validate(ledgerAccount, ledgerAccount.nominal_code, true, true);

            return ledgerAccount;
        }

        public xmlImport.LedgerAccounts CreateNewAccount(string idNum, string accountName, string accountType)
        {
            // With no control name set, visibility follows the type switch. An OVERHEADS account
            // is shown in expenses and other payments, and a SALES account in sales and other
            // receipts. The result is not buffered here; NewDefaultAccounts holds it until
            // AddNewDefaultAccounts adds it.
            xmlImport.LedgerAccounts ledgerAccount = new xmlImport.LedgerAccounts
            {
                id = GetLedgerAccountId(idNum.ToString()),
                included_in_chart = true,
                name = accountName,
                display_name = accountName,
                nominal_code = Global.GetAccountNoDisplayName(idNum.ToString()),
                ledger_account_type_id = accountType
            };

            SetAccountVisibility(ledgerAccount);
            Validate(ledgerAccount, ledgerAccount.nominal_code, true, true);

            return ledgerAccount;
        }
        #endregion
    }
}
