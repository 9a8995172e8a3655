using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using CompanyTax = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.CompanyTax;
using InvoiceLineItemBase = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.InvoiceLineItemBase;
using TaxAuthority = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.TaxAuthority;
using TaxLookupInfo = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.TaxLookupInfo;
using DataPrefix = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.BelviVanImportHelper.DataPrefix;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    /// <summary>
    /// Shared steps of the importers: the ids of the BelviVan records, the checks that put a
    /// transaction on a suspense account, the tax and province look-ups, the allocation totals and
    /// the final checks on the provision before it is written as JSON.
    /// </summary>
    public static class ConvertHelper
    {
        #region Fields

        /// <summary>
        /// Amounts already allocated to each sales invoice or credit note, by BelviVan id.
        /// </summary>
        private static readonly Dictionary<string, decimal> _arAllocatedAmounts = new Dictionary<string, decimal>();

        /// <summary>
        /// Amounts already allocated to each purchase invoice or credit note, by BelviVan id.
        /// </summary>
        private static readonly Dictionary<string, decimal> _apAllocatedAmounts = new Dictionary<string, decimal>();

        /// <summary>
        /// The one-time contacts are made by ImportCompany with reference "0".
        /// </summary>
        private const string ONE_TIME_CONTACT = "0";

        #endregion

        #region Ids

        public static string GetLedgerAccountId(string accountNo)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.LEDGER_ACCOUNT, accountNo);
        }

        public static string GetBankAccountId(string accountNo)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.BANK_ACCOUNT, accountNo);
        }

        /// <summary>
        /// "LA_1060" gives "1060". An id without the prefix is returned as it is.
        /// </summary>
        public static string GetLedgerAccountNumber(string ledgerAccountId)
        {
            return StripPrefix(ledgerAccountId, DataPrefix.LEDGER_ACCOUNT);
        }

        /// <summary>
        /// "BA_1060" gives "1060". An id without the prefix is returned as it is.
        /// </summary>
        public static string GetBankAccountNumber(string bankAccountId)
        {
            return StripPrefix(bankAccountId, DataPrefix.BANK_ACCOUNT);
        }

        /// <summary>
        /// The province is added only for the one-time contact kept per province, so "0" with "ON"
        /// gives "CUS_0_ON" and any contact without a province gives "CUS_" and its id.
        /// </summary>
        public static string GetCustomerId(string customerId, string province = null)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CUSTOMER, customerId, province);
        }

        public static string GetVendorId(string vendorId, string province = null)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.VENDOR, vendorId, province);
        }

        /// <summary>
        /// Built as ImportContact builds the id of the contact's opening balance.
        /// </summary>
        public static string GetCustomerOpeningBalanceId(string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_OPENING_BALANCE, DataPrefix.CUSTOMER, customerId);
        }

        public static string GetVendorOpeningBalanceId(string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_OPENING_BALANCE, DataPrefix.VENDOR, vendorId);
        }

        public static string GetJournalId(string journalId, DateTime? journalDate = null)
        {
            return BelviVanImportHelper.GetJournalId(journalId, journalDate);
        }

        public static string GetLineNumberId(string parentId, string lineNumber)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.LINE, parentId, lineNumber);
        }

        public static string GetAllocationLineId(string parentId, string lineNumber)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.ALLOCATED_ARTEFACT, parentId, lineNumber);
        }

        public static string GetTaxAdjustmentId(string parentId, string taxCode)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.LINE, parentId, "TAX", taxCode);
        }

        public static string GetContactAlloationId(int allocationNumber)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_ALLOCATION, allocationNumber.ToString());
        }

        public static string GetSalesInvoiceId(string invoiceNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.SALES_INVOICE, invoiceNo, customerId);
        }

        public static string GetSalesCreditNoteId(string creditNoteNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.SALES_CREDIT_NOTE, creditNoteNo, customerId);
        }

        public static string GetPurchaseInvoiceId(string invoiceNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.PURCHASE_INVOICE, invoiceNo, vendorId);
        }

        public static string GetPurchaseCreditNoteId(string creditNoteNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.PURCHASE_CREDIT_NOTE, creditNoteNo, vendorId);
        }

        /// <summary>
        /// The receipt taken when a sales invoice is paid on posting.
        /// </summary>
        public static string GetSalesInvoiceReceiptId(string invoiceNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.SALES_INVOICE, invoiceNo, customerId);
        }

        public static string GetSalesCreditNoteRefundId(string creditNoteNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_REFUND, DataPrefix.SALES_CREDIT_NOTE, creditNoteNo, customerId);
        }

        public static string GetPurchaseInvoicePaymentId(string invoiceNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.PURCHASE_INVOICE, invoiceNo, vendorId);
        }

        public static string GetPurchaseCreditNoteRefundId(string creditNoteNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_REFUND, DataPrefix.PURCHASE_CREDIT_NOTE, creditNoteNo, vendorId);
        }

        public static string GetSalesReceiptId(string receiptNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.CUSTOMER, receiptNo, customerId);
        }

        public static string GetSalesReceiptRefundId(string receiptNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_REFUND, DataPrefix.CUSTOMER, receiptNo, customerId);
        }

        public static string GetPurchasePaymentId(string paymentNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.VENDOR, paymentNo, vendorId);
        }

        public static string GetPurchasePaymentRefundId(string paymentNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_REFUND, DataPrefix.VENDOR, paymentNo, vendorId);
        }

        /// <summary>
        /// A deposit on a sales order; "D" keeps it apart from a receipt with the same number.
        /// </summary>
        public static string GetCustomerContactPrepaymentId(string orderNo, string customerId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.CUSTOMER, "D", orderNo, customerId);
        }

        public static string GetVendorContactPrepaymentId(string orderNo, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.CONTACT_PAYMENT, DataPrefix.VENDOR, "D", orderNo, vendorId);
        }

        public static string GetOtherPaymentId(string paymentId, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.OTHER_PAYMENT, paymentId, vendorId);
        }

        /// <summary>
        /// The negative lines of one other payment become a receipt, so its id carries "R".
        /// </summary>
        public static string GetOtherReceiptId(string paymentId, string vendorId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.OTHER_PAYMENT, "R", paymentId, vendorId);
        }

        public static string GetProductPriceId(string inventoryId, string priceListId)
        {
            return BelviVanImportHelper.GetItemId(DataPrefix.PRODUCT_PRICE, inventoryId, priceListId);
        }

        /// <summary>
        /// "J42" gives "J42, "; an empty label gives an empty prefix.
        /// </summary>
        public static string GetPrefixWithComma(string value)
        {
            return string.IsNullOrWhiteSpace(value) ? string.Empty : value + ", ";
        }

        /// <summary>
        /// "1234" gives ", 1234"; an empty value gives an empty suffix.
        /// </summary>
        public static string GetSuffixWithComma(string value)
        {
            return string.IsNullOrWhiteSpace(value) ? string.Empty : ", " + value;
        }

        private static string StripPrefix(string id, DataPrefix prefix)
        {
            string prefixString = BelviVanImportHelper.GetDataPrefixString(prefix) + "_";
            if (id != null && id.StartsWith(prefixString))
            {
                return id.Substring(prefixString.Length);
            }

            return id;
        }

        #endregion

        #region Strings

        /// <summary>
        /// The reference (a cheque or card number, a deposit reference) is kept for every method
        /// that has a BelviVan payment method other than cash.
        /// </summary>
        public static bool UsePaymentMethodReference(this string paymentMethod)
        {
            if (string.IsNullOrWhiteSpace(paymentMethod))
            {
                return false;
            }

            string method = EnumConvertHelper.ConvertPaymentMethod(paymentMethod);
            return method != null && method != "CASH";
        }

        /// <summary>
        /// The version of the migration tool that writes the file.
        /// </summary>
        public static string GetRunTimeVersion()
        {
            return (Assembly.GetEntryAssembly() ?? typeof(ConvertHelper).Assembly).GetName().Version.ToString();
        }

        #endregion

        #region Validation

        /// <summary>
        /// A critical failure is always logged as an error; otherwise the importer may record the
        /// transaction as a journal entry instead.
        /// </summary>
        public static void ThrowValidationException(string reference, string message, bool isCritical = false)
        {
            throw new ValidationException(new ValidationMessage(reference, message).ToString(), isCritical);
        }

        /// <summary>
        /// Returns the bank account id when that bank account was converted. Otherwise, with
        /// suspendError, the suspense bank account (made on first use) is returned in its place and
        /// a warning is logged; without it a validation error is raised.
        /// </summary>
        public static string ValidateBankAccount(Provision entity, string bankAccountId, string reference, bool suspendError)
        {
            if (!string.IsNullOrEmpty(bankAccountId) && entity.business.bank_accounts != null &&
                entity.business.bank_accounts.Any(x => x.id == bankAccountId))
            {
                return bankAccountId;
            }

            string message = string.Format(ResourceUtil.GetString("ErrorReport_BankAccountNotFound"), GetBankAccountNumber(bankAccountId));
            if (!suspendError)
            {
                ThrowValidationException(reference, message);
            }

            BankAccount suspenseBankAccount = GetSuspenseBankAccount(entity) ?? AddSuspenseBankAccount(entity);
            Status.Warn(StatusArea.Validation, new ValidationMessage(reference, message).ToString(), 0);
            return suspenseBankAccount.id;
        }

        /// <summary>
        /// Returns the ledger account id when the account may take the line. The trade debtors and
        /// trade creditors control accounts may not, so with suspendError their offset account is
        /// returned and CreateSuspenseLedgerAccountJournalEntry moves the amount back. An account
        /// missing from the chart raises a validation error.
        /// </summary>
        public static string ValidateLedgerAccount(Provision entity, string ledgerAccountId, string reference, bool suspendError)
        {
            LedgerAccounts account = entity.business.ledger_accounts?.FirstOrDefault(x => x.id == ledgerAccountId);
            if (account == null)
            {
                ThrowValidationException(reference, string.Format(ResourceUtil.GetString("ErrorReport_LedgerAccountNotFound"), GetLedgerAccountNumber(ledgerAccountId)));
            }

            string offsetAccountNo = ImportNominalAccount.GetTraderOffsetAccount(account.control_name);
            if (offsetAccountNo == null)
            {
                return ledgerAccountId;
            }

            string message = string.Format(ResourceUtil.GetString("ErrorReport_ControlAccountNotAllowed"), account.nominal_code);
            if (!suspendError)
            {
                ThrowValidationException(reference, message);
            }

            Status.Warn(StatusArea.Validation, new ValidationMessage(reference, message).ToString(), 0);
            return GetLedgerAccountId(offsetAccountNo);
        }

        /// <summary>
        /// The bank account kept for transactions whose own bank account was not converted.
        /// </summary>
        public static BankAccount GetSuspenseBankAccount(Provision entity)
        {
            string id = GetBankAccountId(ImportNominalAccount.SUSPENSE_BANK_ACCOUNT);
            return entity?.business?.bank_accounts?.FirstOrDefault(x => x.id == id);
        }

        /// <summary>
        /// The offset account returned by ValidateLedgerAccount stands for its trade control
        /// account: "LA_999999910" gives the trade debtors account.
        /// </summary>
        public static string GetLedgerAccountIdFromSuspenseAcct(string suspenseLedgerAccountId)
        {
            string accountNo = GetLedgerAccountNumber(suspenseLedgerAccountId);
            if (accountNo == ImportNominalAccount.TRADE_DEBTORS_OFFSET_ACCOUNT)
            {
                return Global.LinkedAccounts?.DefaultAccountReceivable;
            }

            if (accountNo == ImportNominalAccount.TRADE_CREDITORS_OFFSET_ACCOUNT)
            {
                return Global.LinkedAccounts?.DefaultAccountPayable;
            }

            return null;
        }

        public static string GetSuspenseLedgerAccountId(string suspenseLedgerAccountId)
        {
            return suspenseLedgerAccountId;
        }

        private static BankAccount AddSuspenseBankAccount(Provision entity)
        {
            string accountNo = ImportNominalAccount.SUSPENSE_BANK_ACCOUNT;
            string name = ResourceUtil.GetString("SuspenseAccount");

            if (entity.business.ledger_accounts == null)
            {
                entity.business.ledger_accounts = new List<LedgerAccounts>();
            }

            entity.business.ledger_accounts.Add(new LedgerAccounts
            {
                id = GetLedgerAccountId(accountNo),
                included_in_chart = true,
                name = name,
                display_name = name,
                nominal_code = Global.GetAccountNoDisplayName(accountNo),
                ledger_account_type_id = "BANK",
                visible_in_expenses = false,
                visible_in_sales = false,
                visible_in_other_payments = false,
                visible_in_other_receipts = false
            });

            if (entity.business.bank_accounts == null)
            {
                entity.business.bank_accounts = new List<BankAccount>();
            }

            BankAccount bankAccount = new BankAccount
            {
                id = GetBankAccountId(accountNo),
                nominal_code = Global.GetAccountNoDisplayName(accountNo),
                bank_account_type_id = "OTHER",
                bank_account_details = new BankAccountDetails { account_name = name }
            };
            entity.business.bank_accounts.Add(bankAccount);
            return bankAccount;
        }

        #endregion

        #region Adding to the provision

        public static void AddJournalEntry(this Provision entity, Journal journal)
        {
            if (entity.business.journals == null)
            {
                entity.business.journals = new List<Journal>();
            }

            entity.business.journals.Add(journal);
        }

        public static void AddContactPayment(this Provision entity, ContactPayment payment)
        {
            if (entity.business.contact_payments == null)
            {
                entity.business.contact_payments = new List<ContactPayment>();
            }

            entity.business.contact_payments.Add(payment);
        }

        public static void AddContactRefund(this Provision entity, ContactRefund refund)
        {
            if (entity.business.contact_refunds == null)
            {
                entity.business.contact_refunds = new List<ContactRefund>();
            }

            entity.business.contact_refunds.Add(refund);
        }

        public static void AddContactAllocation(this Provision entity, ContactAllocation allocation)
        {
            if (entity.business.contact_allocations == null)
            {
                entity.business.contact_allocations = new List<ContactAllocation>();
            }

            entity.business.contact_allocations.Add(allocation);
        }

        public static void AddOtherPayment(this Provision entity, OtherPayment payment)
        {
            if (entity.business.other_payments == null)
            {
                entity.business.other_payments = new List<OtherPayment>();
            }

            entity.business.other_payments.Add(payment);
        }

        public static void AddSalesInvoice(this Provision entity, SalesInvoice invoice)
        {
            if (entity.business.sales_invoices == null)
            {
                entity.business.sales_invoices = new List<SalesInvoice>();
            }

            entity.business.sales_invoices.Add(invoice);
        }

        public static void AddSalesCreditNote(this Provision entity, SalesCreditNote creditNote)
        {
            if (entity.business.sales_credit_notes == null)
            {
                entity.business.sales_credit_notes = new List<SalesCreditNote>();
            }

            entity.business.sales_credit_notes.Add(creditNote);
        }

        public static void AddPurchaseInvoice(this Provision entity, PurchaseInvoice invoice)
        {
            if (entity.business.purchase_invoices == null)
            {
                entity.business.purchase_invoices = new List<PurchaseInvoice>();
            }

            entity.business.purchase_invoices.Add(invoice);
        }

        public static void AddPurchaseCreditNote(this Provision entity, PurchaseCreditNote creditNote)
        {
            if (entity.business.purchase_credit_notes == null)
            {
                entity.business.purchase_credit_notes = new List<PurchaseCreditNote>();
            }

            entity.business.purchase_credit_notes.Add(creditNote);
        }

        #endregion

        #region Journals

        /// <summary>
        /// Looks in the converted journal with the same number and date for a line of the given
        /// amount on a converted bank account, leaving out the accounts of the transaction's own
        /// lines. Returns the account number, or null.
        /// </summary>
        public static string FindBankAccountInJournalEntries(Provision entity, string journalId, DateTime date, decimal amount, IEnumerable<string> excludedAccountNos = null)
        {
            Journal journal = FindJournal(entity, journalId, date);
            if (journal?.journal_lines == null)
            {
                return null;
            }

            JournalLine line = journal.journal_lines.FirstOrDefault(x =>
                (x.debit.GetValueOrDefault() + x.credit.GetValueOrDefault()) == Math.Abs(amount)
                && IsBankAccountLine(entity, x)
                && (excludedAccountNos == null || !excludedAccountNos.Contains(GetLedgerAccountNumber(x.ledger_account_id))));

            return line == null ? null : GetLedgerAccountNumber(line.ledger_account_id);
        }

        /// <summary>
        /// A card payment reaches the bank less the card fee: the journal then holds a bank line
        /// and an expense line that together make the amount. Returns the bank account number and
        /// gives the fee account number and fee, or null when no such pair is found.
        /// </summary>
        public static string FindCreditCardBankAndFeeInJournalEntries(Provision entity, string journalId, DateTime date, decimal amount, out string feeAccountNo, out decimal fee)
        {
            feeAccountNo = null;
            fee = decimal.Zero;

            Journal journal = FindJournal(entity, journalId, date);
            if (journal?.journal_lines == null)
            {
                return null;
            }

            AccountCategoryMappingHelper categoryHelper = new AccountCategoryMappingHelper();
            foreach (JournalLine bankLine in journal.journal_lines.Where(x => IsBankAccountLine(entity, x)))
            {
                decimal bankAmount = bankLine.debit.GetValueOrDefault() + bankLine.credit.GetValueOrDefault();
                JournalLine feeLine = journal.journal_lines.FirstOrDefault(x =>
                    long.TryParse(GetLedgerAccountNumber(x.ledger_account_id), out long accountNo)
                    && categoryHelper.GetS50AccountGroup(accountNo) == "EXPENSE"
                    && bankAmount + x.debit.GetValueOrDefault() + x.credit.GetValueOrDefault() == Math.Abs(amount));

                if (feeLine != null)
                {
                    feeAccountNo = GetLedgerAccountNumber(feeLine.ledger_account_id);
                    fee = feeLine.debit.GetValueOrDefault() + feeLine.credit.GetValueOrDefault();
                    return GetLedgerAccountNumber(bankLine.ledger_account_id);
                }
            }

            return null;
        }

        /// <summary>
        /// The card fee leaves the bank account for the fee account: debit fee, credit bank.
        /// </summary>
        public static Journal CreateCreditCardFeeJE(string reference, int journalId, DateTime date, string bankAccountNo, string feeAccountNo, decimal fee)
        {
            Journal journal = new Journal
            {
                id = GetJournalId(journalId.ToString(), date) + ".FEE",
                date = BelviVanImportHelper.GetDate(date),
                reference = reference,
                journal_lines = new List<JournalLine>()
            };

            journal.journal_lines.Add(new JournalLine
            {
                id = GetLineNumberId(journal.id, "1"),
                ledger_account_id = GetLedgerAccountId(GetLedgerAccountNumber(feeAccountNo)),
                debit = Math.Abs(fee),
                credit = decimal.Zero
            });
            journal.journal_lines.Add(new JournalLine
            {
                id = GetLineNumberId(journal.id, "2"),
                ledger_account_id = GetLedgerAccountId(GetLedgerAccountNumber(bankAccountNo)),
                debit = decimal.Zero,
                credit = Math.Abs(fee)
            });

            return journal;
        }

        /// <summary>
        /// The first ledger account shown for the given kind of transaction; a kind that shows no
        /// account (Hidden, Do_Nothing) takes the first account of the chart.
        /// </summary>
        public static string GetFirstLedgerAccount(Provision entity, BelviVanImportHelper.JournalVisiblity visibility)
        {
            IEnumerable<LedgerAccounts> accounts = entity.business.ledger_accounts ?? new List<LedgerAccounts>();
            switch (visibility)
            {
                case BelviVanImportHelper.JournalVisiblity.SALE:
                    accounts = accounts.Where(x => x.visible_in_sales == true);
                    break;
                case BelviVanImportHelper.JournalVisiblity.EXPENSE:
                    accounts = accounts.Where(x => x.visible_in_expenses == true);
                    break;
                case BelviVanImportHelper.JournalVisiblity.OTHER_RECEIPT:
                    accounts = accounts.Where(x => x.visible_in_other_receipts == true);
                    break;
                case BelviVanImportHelper.JournalVisiblity.OTHER_PAYMENT:
                    accounts = accounts.Where(x => x.visible_in_other_payments == true);
                    break;
            }

            return accounts.FirstOrDefault()?.id;
        }

        /// <summary>
        /// The number of the default sales account of the converted business settings.
        /// </summary>
        public static string GetS1DefaultSalesLedgerAccount(Provision entity)
        {
            return GetLedgerAccountNumber(entity?.business?.business_settings?.sales_ledger_account_id);
        }

        private static Journal FindJournal(Provision entity, string journalId, DateTime date)
        {
            string id = GetJournalId(journalId, date);
            string journalDate = BelviVanImportHelper.GetDate(date);
            return entity?.business?.journals?.FirstOrDefault(x => x.id == id && x.date == journalDate);
        }

        private static bool IsBankAccountLine(Provision entity, JournalLine line)
        {
            string bankAccountId = GetBankAccountId(GetLedgerAccountNumber(line.ledger_account_id));
            return entity.business.bank_accounts != null && entity.business.bank_accounts.Any(x => x.id == bankAccountId);
        }

        #endregion

        #region Allocations

        public static void AddInvoiceCreditNoteAllocatedAmount(bool isAR, string id, decimal amount)
        {
            Dictionary<string, decimal> amounts = isAR ? _arAllocatedAmounts : _apAllocatedAmounts;
            if (!amounts.ContainsKey(id))
            {
                amounts.Add(id, 0);
            }

            amounts[id] += amount;
        }

        public static decimal GetInvoiceCreditNoteAllocatedAmount(bool isAR, string id)
        {
            Dictionary<string, decimal> amounts = isAR ? _arAllocatedAmounts : _apAllocatedAmounts;
            return amounts.TryGetValue(id, out decimal amount) ? amount : 0;
        }

        /// <summary>
        /// Lines that allocate to the same artefact are merged into the first of them, with the
        /// amounts (and discounts) added up.
        /// </summary>
        public static IList<AllocatedArtefactPayment> ConsolidateAllocatedArtefacts(IList<AllocatedArtefactPayment> artefacts)
        {
            return Consolidate(artefacts, (first, next) =>
            {
                first.amount += next.amount;
                if (next.discount != null)
                {
                    first.discount = first.discount.GetValueOrDefault() + next.discount;
                }
            });
        }

        public static IList<AllocatedArtefactRefund> ConsolidateAllocatedArtefacts(IList<AllocatedArtefactRefund> artefacts)
        {
            return Consolidate(artefacts, (first, next) => first.amount += next.amount);
        }

        public static IList<AllocatedArtefact> ConsolidateAllocatedArtefacts(IList<AllocatedArtefact> artefacts)
        {
            return Consolidate(artefacts, (first, next) => first.amount += next.amount);
        }

        private static IList<T> Consolidate<T>(IList<T> artefacts, Action<T, T> merge)
        {
            if (artefacts == null)
            {
                return null;
            }

            var result = new List<T>();
            foreach (T artefact in artefacts)
            {
                dynamic line = artefact;
                T first = result.FirstOrDefault(x => ((dynamic)x).artefact_id == line.artefact_id && ((dynamic)x).artefact_type == line.artefact_type);
                if (first == null)
                {
                    result.Add(artefact);
                }
                else
                {
                    merge(first, artefact);
                }
            }

            return result;
        }

        #endregion

        #region Taxes and provinces

        public static bool IsCanadianProvince(string province)
        {
            return BelviVanImportHelper.IsValidCanadianRegionCode(province);
        }

        /// <summary>
        /// Returns the region code of a known province or state, or null.
        /// </summary>
        public static string CheckValidRegionCode(string region)
        {
            return AddressRegion.FindByAny(region, true)?.Id;
        }

        /// <summary>
        /// A known province or state gives its own country; otherwise the country stays.
        /// </summary>
        public static string CheckCountryByProvince(string region, string country)
        {
            AddressRegion addressRegion = string.IsNullOrWhiteSpace(region) ? null : AddressRegion.FindByAny(region, true);
            return addressRegion != null ? addressRegion.Country : country;
        }

        public static bool IsTaxRevisionInRange(string revision, string firstRevision, string lastRevision)
        {
            return int.TryParse(revision, out int rev) && int.TryParse(firstRevision, out int first) && int.TryParse(lastRevision, out int last)
                && first <= rev && rev <= last;
        }

        /// <summary>
        /// The tax type names of the tax mapping ("GST HST", "PST BC", "QST", ...).
        /// </summary>
        public static BelviVanTax.TaxType GetTaxType(string taxType)
        {
            if (string.IsNullOrWhiteSpace(taxType))
            {
                return BelviVanTax.TaxType.UNKNOWN;
            }

            string type = taxType.Trim().ToUpper();
            if (type == "GST HST")
            {
                return BelviVanTax.TaxType.GST_HST;
            }

            if (type.StartsWith("PST"))
            {
                return BelviVanTax.TaxType.PST;
            }

            BelviVanTax.TaxType result;
            return Enum.TryParse(type, out result) ? result : BelviVanTax.TaxType.UNKNOWN;
        }

        /// <summary>
        /// The taxes on the lines must be valid in the province. When they are not, the first
        /// province where they all are is taken and a warning is logged.
        /// </summary>
        public static string DetermineProvinceByTaxes(string reference, IEnumerable<InvoiceLineItemBase> lineItems, string province)
        {
            List<string> validProvinces = null;
            foreach (InvoiceLineItemBase lineItem in lineItems ?? Enumerable.Empty<InvoiceLineItemBase>())
            {
                List<BelviVanTax.TaxInfo> taxInfos = GetLineTaxInfo(lineItem, null, null);
                if (taxInfos.Count == 0)
                {
                    continue;
                }

                List<string> provinces = BelviVanTax.GetValidProvinces(taxInfos);
                validProvinces = validProvinces == null ? provinces : validProvinces.Intersect(provinces).ToList();
            }

            if (validProvinces == null || validProvinces.Count == 0 || validProvinces.Contains(province))
            {
                return province;
            }

            Status.Warn(StatusArea.Validation, new ValidationMessage(reference, string.Format(ResourceUtil.GetString("ErrorReport_ProvinceChangedByTaxes"), province, validProvinces[0])).ToString(), 0);
            return validProvinces[0];
        }

        /// <summary>
        /// Invoices and payments for the one-time contact name the province their taxes belong
        /// to, so each province gets its own copy of the one-time contact.
        /// </summary>
        public static string VerifyOneTimeContactWithProvince(Provision entity, string contactId, string province)
        {
            bool isCustomer = contactId == GetCustomerId(ONE_TIME_CONTACT);
            if ((!isCustomer && contactId != GetVendorId(ONE_TIME_CONTACT)) || string.IsNullOrWhiteSpace(province))
            {
                return contactId;
            }

            Contact oneTimeContact = entity.business.contacts?.FirstOrDefault(x => x.id == contactId);
            Address mainAddress = oneTimeContact?.addresses?.FirstOrDefault();
            if (mainAddress == null || mainAddress.region == province)
            {
                return contactId;
            }

            string provinceContactId = isCustomer ? GetCustomerId(ONE_TIME_CONTACT, province) : GetVendorId(ONE_TIME_CONTACT, province);
            if (!entity.business.contacts.Any(x => x.id == provinceContactId))
            {
                Address address = new Address
                {
                    id = GetLineNumberId(provinceContactId, "1"),
                    name = mainAddress.name,
                    country_id = "CA",
                    region = province,
                    is_main_address = true,
                    address_type_id = mainAddress.address_type_id
                };

                entity.business.contacts.Add(new Contact
                {
                    id = provinceContactId,
                    name = oneTimeContact.name + " (" + province + ")",
                    contact_type_ids = oneTimeContact.contact_type_ids,
                    addresses = new List<Address> { address }
                });
            }

            return provinceContactId;
        }

        /// <summary>
        /// The BelviVan tax code that stands for the taxes of the line, or null when no code
        /// matches (the caller then moves the tax to an adjustment line). A line without taxes
        /// gives NO_TAX.
        /// </summary>
        public static string GetS1TaxCode(Provision entity, InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, string province, string reference)
        {
            List<BelviVanTax.TaxInfo> taxInfos = GetLineTaxInfo(lineItem, taxLookupInfo, null);
            return GetS1TaxCode(lineItem, taxLookupInfo, province, taxInfos, lineItem.TaxAmount);
        }

        /// <summary>
        /// As GetS1TaxCode, leaving out the taxes that are not refundable; their amount is given
        /// back so the caller can keep it out of the line's tax.
        /// </summary>
        public static string GetS1TaxCodeExcludeNonRefundable(Provision entity, InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, string province, out decimal excludeTaxAmount, string reference)
        {
            List<BelviVanTax.TaxInfo> excluded = new List<BelviVanTax.TaxInfo>();
            List<BelviVanTax.TaxInfo> taxInfos = GetLineTaxInfo(lineItem, taxLookupInfo, excluded);
            excludeTaxAmount = excluded.Sum(x => x.TaxAmount);
            return GetS1TaxCode(lineItem, taxLookupInfo, province, taxInfos, lineItem.TaxAmount - excludeTaxAmount);
        }

        /// <summary>
        /// The taxes of a line whose tax code could not be used go to adjustment lines, one per
        /// tax code, on the account of the line.
        /// </summary>
        public static void CalculateTaxAdjOnIndividualLine(Provision entity, string reference, ref List<BelviVanTaxAdjustmentLine> taxAdjustmentLines, InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, string province)
        {
            List<BelviVanTax.TaxInfo> taxInfos = GetLineTaxInfo(lineItem, taxLookupInfo, null);
            AddTaxAdjustments(taxAdjustmentLines, taxInfos, lineItem.TaxAmount, lineItem.AccountNo, taxLookupInfo, province);
        }

        public static void CalculateTaxAdjOnIndividualLineExcludeNonRefundable(Provision entity, ref List<BelviVanTaxAdjustmentLine> taxAdjustmentLines, InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, string province, out decimal excludeTaxAmount)
        {
            List<BelviVanTax.TaxInfo> excluded = new List<BelviVanTax.TaxInfo>();
            List<BelviVanTax.TaxInfo> taxInfos = GetLineTaxInfo(lineItem, taxLookupInfo, excluded);
            excludeTaxAmount = excluded.Sum(x => x.TaxAmount);
            AddTaxAdjustments(taxAdjustmentLines, taxInfos, lineItem.TaxAmount - excludeTaxAmount, lineItem.AccountNo, taxLookupInfo, province);
        }

        /// <summary>
        /// The document's tax totals per tax authority may differ from the sum of its line taxes
        /// (rounding on the total); each difference becomes an adjustment.
        /// </summary>
        public static void CalculateTaxAdjOnTotalAmount(Provision entity, List<InvoiceLineItemBase> lineItems, TaxLookupInfo taxLookupInfo, ref List<BelviVanTaxAdjustmentLine> taxAdjustmentLines, string province)
        {
            if (taxLookupInfo?.TaxTotal == null)
            {
                return;
            }

            foreach (var taxTotal in taxLookupInfo.TaxTotal)
            {
                decimal lineTaxes = (taxLookupInfo.TaxDetailLines ?? new List<Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.TaxDetailLineInfo>())
                    .Where(x => x.TaxAuthId == taxTotal.TaxAuthId).Sum(x => x.TaxAmount);
                decimal difference = taxTotal.TaxAmount - lineTaxes;
                if (difference == decimal.Zero)
                {
                    continue;
                }

                string revision = lineItems?.FirstOrDefault(x => !string.IsNullOrWhiteSpace(x.TaxRevision))?.TaxRevision;
                var taxInfo = new BelviVanTax.TaxInfo
                {
                    Type = GetTaxType(FindTaxAuthority(taxTotal.TaxAuthId.ToString(), revision)?.TaxType),
                    TaxAmount = difference
                };
                AddTaxAdjustments(taxAdjustmentLines, new List<BelviVanTax.TaxInfo> { taxInfo }, difference, null, taxLookupInfo, province);
            }
        }

        private static string GetS1TaxCode(InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, string province, List<BelviVanTax.TaxInfo> taxInfos, decimal taxAmount)
        {
            if (taxInfos.Count == 0)
            {
                return taxAmount == decimal.Zero ? "NO_TAX" : null;
            }

            if (taxInfos.All(x => x.Type == BelviVanTax.TaxType.EXEMPT))
            {
                return "EXEMPT";
            }

            if (taxInfos.Any(x => x.Type == BelviVanTax.TaxType.UNKNOWN))
            {
                return null;
            }

            decimal netAmount = lineItem.TotalLineAmount - lineItem.TaxAmount;
            return BelviVanTax.GetMatchingTaxCode(province, taxInfos, taxLookupInfo?.TaxEntryDate, netAmount);
        }

        private static void AddTaxAdjustments(List<BelviVanTaxAdjustmentLine> taxAdjustmentLines, List<BelviVanTax.TaxInfo> taxInfos, decimal taxAmount, string accountNo, TaxLookupInfo taxLookupInfo, string province)
        {
            if (taxInfos.Count == 0 && taxAmount != decimal.Zero)
            {
                taxInfos = new List<BelviVanTax.TaxInfo> { new BelviVanTax.TaxInfo { Type = BelviVanTax.TaxType.GST_HST, TaxAmount = taxAmount } };
            }

            foreach (BelviVanTax.TaxInfo taxInfo in taxInfos.Where(x => x.TaxAmount != decimal.Zero))
            {
                var single = new List<BelviVanTax.TaxInfo> { new BelviVanTax.TaxInfo { Type = taxInfo.Type, Rate = taxInfo.Rate, TaxAmount = taxInfo.TaxAmount } };
                string taxCode = BelviVanTax.GetMatchingTaxCode(province, single, taxLookupInfo?.TaxEntryDate) ?? "NO_TAX";

                BelviVanTaxAdjustmentLine adjustment = taxAdjustmentLines.FirstOrDefault(x => x.TaxCode == taxCode && x.LedgerAccountId == accountNo);
                if (adjustment == null)
                {
                    adjustment = new BelviVanTaxAdjustmentLine { TaxType = taxInfo.Type, TaxCode = taxCode, LedgerAccountId = accountNo };
                    taxAdjustmentLines.Add(adjustment);
                }

                adjustment.TotalTaxAmount += taxInfo.TaxAmount;
            }
        }

        /// <summary>
        /// One entry per tax authority on the line: its mapped tax type, the rate of the line's
        /// tax code and the amount from the document's tax details. Without tax details the
        /// line's tax code alone gives the types and rates. Taxes that are not refundable go to
        /// nonRefundable when it is given.
        /// </summary>
        private static List<BelviVanTax.TaxInfo> GetLineTaxInfo(InvoiceLineItemBase lineItem, TaxLookupInfo taxLookupInfo, List<BelviVanTax.TaxInfo> nonRefundable)
        {
            var result = new List<BelviVanTax.TaxInfo>();
            CompanyTax companyTax = Global.CompanyTaxList?.FirstOrDefault(x => x.TaxCodeId.ToString() == lineItem.TaxCodeId && IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
            var details = taxLookupInfo?.TaxDetailLines?.Where(x => x.LineNum == lineItem.LineNum).ToList();

            if (details != null && details.Count > 0)
            {
                foreach (var detail in details)
                {
                    var companyTaxDetail = companyTax?.TaxDetails?.FirstOrDefault(x => x.TaxAuthId == detail.TaxAuthId.ToString() && IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision));
                    var taxInfo = new BelviVanTax.TaxInfo
                    {
                        TaxName = detail.TaxAuthId.ToString(),
                        Type = detail.TaxExempt ? BelviVanTax.TaxType.EXEMPT : GetTaxType(FindTaxAuthority(detail.TaxAuthId.ToString(), lineItem.TaxRevision)?.TaxType),
                        Rate = companyTaxDetail?.Rate ?? decimal.Zero,
                        TaxAmount = detail.TaxAmount
                    };
                    AddTaxInfo(result, nonRefundable, taxInfo, companyTaxDetail == null || companyTaxDetail.Refundable);
                }
            }
            else if (companyTax?.TaxDetails != null)
            {
                foreach (var companyTaxDetail in companyTax.TaxDetails.Where(x => IsTaxRevisionInRange(lineItem.TaxRevision, x.FirstRevision, x.LastRevision)))
                {
                    var taxInfo = new BelviVanTax.TaxInfo
                    {
                        TaxName = companyTaxDetail.TaxAuthId,
                        Type = GetTaxType(FindTaxAuthority(companyTaxDetail.TaxAuthId, lineItem.TaxRevision)?.TaxType),
                        Rate = companyTaxDetail.Rate
                    };
                    AddTaxInfo(result, nonRefundable, taxInfo, companyTaxDetail.Refundable);
                }

                // A single tax carries the whole tax of the line.
                if (result.Count == 1)
                {
                    result[0].TaxAmount = lineItem.TaxAmount;
                }
            }

            return result;
        }

        private static void AddTaxInfo(List<BelviVanTax.TaxInfo> result, List<BelviVanTax.TaxInfo> nonRefundable, BelviVanTax.TaxInfo taxInfo, bool refundable)
        {
            if (!refundable && nonRefundable != null)
            {
                nonRefundable.Add(taxInfo);
            }
            else
            {
                result.Add(taxInfo);
            }
        }

        private static TaxAuthority FindTaxAuthority(string taxAuthId, string revision)
        {
            return Global.TaxAuthorityList?.FirstOrDefault(x => x.Id == taxAuthId && (revision == null || IsTaxRevisionInRange(revision, x.FirstRevision, x.LastRevision)))
                ?? Global.TaxAuthorityList?.FirstOrDefault(x => x.Id == taxAuthId);
        }

        #endregion

        #region Checks before the JSON is written

        /// <summary>
        /// The trade debtors and creditors accounts carry in their opening balance what the
        /// customer and vendor opening balances carry again; a difference between the two is
        /// reported.
        /// </summary>
        public static void VerifyTradeDebitCreditAccount(Provision entity)
        {
            VerifyTradeAccount(entity, "TRADE_DEBTORS", entity?.business?.customer_opening_balances, 1);
            VerifyTradeAccount(entity, "TRADE_CREDITORS", entity?.business?.supplier_opening_balances, -1);
        }

        /// <summary>
        /// BelviVan posts the contact opening balances to the trade accounts itself, so the
        /// opening balance of each trade account is moved to its offset account.
        /// </summary>
        public static void AddReversalEntryForTradeDebitCreditAccount(Provision entity)
        {
            foreach (string controlName in new[] { "TRADE_DEBTORS", "TRADE_CREDITORS" })
            {
                OpeningBalanceJournalLine tradeLine = GetOpeningBalanceLine(entity, GetTradeAccount(entity, controlName)?.id);
                OpeningBalanceJournalLine offsetLine = GetOpeningBalanceLine(entity, GetLedgerAccountId(ImportNominalAccount.GetTraderOffsetAccount(controlName)));
                if (tradeLine == null || offsetLine == null)
                {
                    continue;
                }

                decimal balance = tradeLine.debit.GetValueOrDefault() - tradeLine.credit.GetValueOrDefault();
                BelviVanImportHelper.AddNominalOpeningBalance(offsetLine, balance);
                BelviVanImportHelper.AddNominalOpeningBalance(tradeLine, -balance);
            }
        }

        /// <summary>
        /// Receipts may only be allocated to an invoice-type opening balance, and no more than
        /// it holds; other allocation lines are cut down or dropped.
        /// </summary>
        public static void VerifyContactOpeningBalancesWithAllocatedArtefactsINV(Provision entity)
        {
            var used = new Dictionary<string, decimal>();
            foreach (ContactPayment payment in entity?.business?.contact_payments ?? new List<ContactPayment>())
            {
                payment.allocated_artefacts = VerifyOpeningBalanceAllocations(entity, payment.allocated_artefacts, "INVOICE", used, payment.reference);
            }
        }

        /// <summary>
        /// Refunds may only be allocated to a credit-note-type opening balance, and no more than
        /// it holds.
        /// </summary>
        public static void VerifyContactOpeningBalancesWithAllocatedArtefactsCN(Provision entity)
        {
            var used = new Dictionary<string, decimal>();
            foreach (ContactRefund refund in entity?.business?.contact_refunds ?? new List<ContactRefund>())
            {
                refund.allocated_artefacts = VerifyOpeningBalanceAllocations(entity, refund.allocated_artefacts, "CREDIT_NOTE", used, refund.reference);
            }
        }

        /// <summary>
        /// A contact allocation against an opening balance that holds nothing cannot be made, so
        /// the allocation is dropped.
        /// </summary>
        public static void VerifyContactOpeningBalancesWithContactAllocation(Provision entity)
        {
            IList<ContactAllocation> allocations = entity?.business?.contact_allocations;
            if (allocations == null)
            {
                return;
            }

            foreach (ContactAllocation allocation in allocations.ToList())
            {
                bool invalid = allocation.allocated_artefacts != null && allocation.allocated_artefacts.Any(x =>
                    IsOpeningBalanceArtefact(x.artefact_type) && (GetOpeningBalance(entity, x.artefact_id)?.total_amount ?? decimal.Zero) == decimal.Zero);
                if (invalid)
                {
                    Status.Warn(StatusArea.Validation, string.Format(ResourceUtil.GetString("ErrorReport_AllocationRemoved"), allocation.id), 0);
                    allocations.Remove(allocation);
                }
            }
        }

        private static IList<T> VerifyOpeningBalanceAllocations<T>(Provision entity, IList<T> artefacts, string openingBalanceType, Dictionary<string, decimal> used, string reference)
        {
            if (artefacts == null)
            {
                return null;
            }

            var result = new List<T>();
            foreach (T artefact in artefacts)
            {
                dynamic line = artefact;
                if (!IsOpeningBalanceArtefact((string)line.artefact_type))
                {
                    result.Add(artefact);
                    continue;
                }

                ContactOpeningBalances openingBalance = GetOpeningBalance(entity, (string)line.artefact_id);
                decimal available = openingBalance != null && openingBalance.contact_opening_balance_type_id == openingBalanceType
                    ? openingBalance.total_amount.GetValueOrDefault() : decimal.Zero;
                used.TryGetValue((string)line.artefact_id, out decimal alreadyUsed);
                decimal lineAmount = (decimal?)line.amount ?? decimal.Zero;
                decimal amount = Math.Min(lineAmount, Math.Max(available - alreadyUsed, decimal.Zero));

                if (amount != lineAmount)
                {
                    Status.Warn(StatusArea.Validation, string.Format(ResourceUtil.GetString("ErrorReport_OpeningBalanceAllocationChanged"), reference, lineAmount, amount), 0);
                }

                if (amount > decimal.Zero)
                {
                    line.amount = amount;
                    used[(string)line.artefact_id] = alreadyUsed + amount;
                    result.Add(artefact);
                }
            }

            return result;
        }

        private static bool IsOpeningBalanceArtefact(string artefactType)
        {
            return artefactType == "CUSTOMER_OPENING_BALANCE" || artefactType == "SUPPLIER_OPENING_BALANCE";
        }

        private static ContactOpeningBalances GetOpeningBalance(Provision entity, string id)
        {
            return entity.business.customer_opening_balances?.FirstOrDefault(x => x.id == id)
                ?? entity.business.supplier_opening_balances?.FirstOrDefault(x => x.id == id);
        }

        private static LedgerAccounts GetTradeAccount(Provision entity, string controlName)
        {
            return entity?.business?.ledger_accounts?.FirstOrDefault(x => x.control_name == controlName);
        }

        private static OpeningBalanceJournalLine GetOpeningBalanceLine(Provision entity, string ledgerAccountId)
        {
            return entity?.business?.nominal_opening_balances?.journal_lines?.FirstOrDefault(x => ledgerAccountId != null && x.ledger_account_id == ledgerAccountId);
        }

        /// <summary>
        /// sign is 1 for debtors (invoices are debits) and -1 for creditors.
        /// </summary>
        private static void VerifyTradeAccount(Provision entity, string controlName, IList<ContactOpeningBalances> openingBalances, int sign)
        {
            LedgerAccounts account = GetTradeAccount(entity, controlName);
            OpeningBalanceJournalLine line = GetOpeningBalanceLine(entity, account?.id);
            if (line == null)
            {
                return;
            }

            decimal nominalBalance = (line.debit.GetValueOrDefault() - line.credit.GetValueOrDefault()) * sign;
            decimal contactBalance = (openingBalances ?? new List<ContactOpeningBalances>())
                .Sum(x => x.contact_opening_balance_type_id == "CREDIT_NOTE" ? -x.total_amount.GetValueOrDefault() : x.total_amount.GetValueOrDefault());

            if (nominalBalance != contactBalance)
            {
                Status.Info(StatusArea.Validation, string.Format(ResourceUtil.GetString("ErrorReport_TradeAccountBalanceDiffers"), account.nominal_code, nominalBalance, contactBalance));
            }
        }

        #endregion
    }
}
