/*
 * Static helpers for loading imported accounting data into a Provision entity. They build prefixed
 * record ids, turn country and province text into codes, and adjust opening balances. Ids come
 * from GetItemId, which joins each DataPrefix's Description text and the non-blank parts with
 * underscores, then passes the result through CheckIdLength. CheckIdLength swaps any id of 32 or
 * more characters for a short alias, held in static state for the rest of the run.
 * OffsetJournalBalances reverses each journal line into the matching bank or nominal opening
 * balance. Those balances keep a signed running sum stored as a non-negative debit or credit.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    public static class BelviVanImportHelper
    {
        /// <summary>
        /// One specific culture per LCID. GetTwoLetterCountryCode walks this list in order, so the
        /// first region that matches wins.
        /// </summary>
        static List<CultureInfo> _cultures = CultureInfo.GetCultures(CultureTypes.SpecificCultures).GroupBy(c => c.LCID).Select(x => x.First()).ToList();
        /// <summary>
        /// Maps each over-long id to its alias. The alias number is the dictionary count at
        /// insertion, so aliases depend on the order in which long ids are first seen during the
        /// run.
        /// </summary>
        private static Dictionary<string, string> OverSizeIds = new Dictionary<string, string>();
        /// <summary>
        /// Characters removed by StripInvalidCharacters.
        /// </summary>
        private static char[] _invalidChars = new [] { '<', '>' };

        public class AccountClass
        { 
            public const Int32 ASSETCLASS = 1;
            public const Int32 LIABCLASS = 2;
            public const Int32 EQUITYCLASS = 3;
            public const Int32 REVENUECLASS = 4;
            public const Int32 EXPENSECLASS = 5;
        }

        /// <summary>
        /// Chooses which visible_in_* flag SetNominalAccountVisible turns on. The alias members
        /// share numeric values, so Sale and Sales reach the SALE case and Purchase reaches the
        /// EXPENSE case.
        /// </summary>
        public enum JournalVisiblity
        {
            SALE,
            EXPENSE,
            OTHER_RECEIPT,
            OTHER_PAYMENT,
            // Callers' names: the hidden and do-nothing kinds turn on no flag.
            Hidden,
            Do_Nothing,
            Sale = SALE,
            Sales = SALE,
            Purchase = EXPENSE
        }

        public enum ContactType
        {
            CUSTOMER,
            VENDOR
        }

        public class ProvinceCode
        {
            public const String British_Columbia = "BC";
            public const String Alberta = "AB";
            public const String Manitoba = "MB";
            public const String New_Brunswick = "NB";
            public const String Newfoundland_And_Labrador = "NL";
            public const String Nova_Scotia = "NS";
            public const String Northwest_Territories = "NT";
            public const String Nunavut = "NU";
            public const String Ontario = "ON";
            public const String Prince_Edward_Island = "PE";
            public const String Quebec = "QC";
            public const String Saskatchewan = "SK";
            public const String Yukon = "YT";
        }

        public enum PaymentType
        {
            PAYMENT,
            REFUND,
        }

        /// <summary>
        /// Each member's Description is the text placed at the start of generated ids;
        /// GetDataPrefixString reads it.
        /// </summary>
        public enum DataPrefix
        {
            [Description("ADDR")]
            ADDRESS,
            [Description("AA")]
            ALLOCATED_ARTEFACT,
            [Description("AAP")]
            ALLOCATED_ARTEFACT_PAYMENT,
            [Description("AAR")]
            ALLOCATED_ARTEFACT_REFUND,
            [Description("BA")]
            BANK_ACCOUNT,
            [Description("BOB")]
            BANK_OPENING_BALANCE,
            [Description("BD")]
            BANK_DEPOSIT,
            [Description("BT")]
            BANK_TRANSFER,
            [Description("CA")]
            CONTACT_ALLOCATION,
            [Description("CP")]
            CONTACT_PAYMENT,
            [Description("CR")]
            CONTACT_REFUND,
            [Description("CPP")]
            CONTACT_PERSON,
            [Description("COB")]
            CONTACT_OPENING_BALANCE,
            [Description("NOB")]
            NOMINAL_OPENING_BALANCE,
            [Description("LA")]
            LEDGER_ACCOUNT,
            [Description("J")]
            JOURNAL,
            [Description("OP")]
            OTHER_PAYMENT,
            [Description("PI")]
            PURCHASE_INVOICE,
            [Description("PCN")]
            PURCHASE_CREDIT_NOTE,
            [Description("SI")]
            SALES_INVOICE,
            [Description("SCN")]
            SALES_CREDIT_NOTE,
            [Description("CUS")]
            CUSTOMER,
            [Description("VEN")]
            VENDOR,
            [Description("L")]
            LINE,
            [Description("STK")]
            STOCK_ITEM,
            [Description("SVC")]
            SERVICE,
            [Description("PP")]
            PRODUCT_PRICE,
            [Description("SR")]
            SERVICE_RATE,

            // Callers' names for the prefixes above; each repeats the description of the member it
            // stands for, so the id is the same whichever name ToString gives back.
            [Description("ADDR")]
            Address = ADDRESS,
            [Description("CPP")]
            ContactPerson = CONTACT_PERSON,
            [Description("COB")]
            ContactOpeningBalance = CONTACT_OPENING_BALANCE,
            [Description("LA")]
            LedgerAccount = LEDGER_ACCOUNT,
            [Description("LA")]
            Account = LEDGER_ACCOUNT,
            [Description("BOB")]
            BNK = BANK_OPENING_BALANCE,
            [Description("NOB")]
            JNL = NOMINAL_OPENING_BALANCE,
            [Description("J")]
            OpeningBalance = JOURNAL,
            [Description("BT")]
            FundsTransfer = BANK_TRANSFER,
            [Description("BD")]
            FundsTransferToBD = BANK_DEPOSIT,
            /// <summary>
            /// Price list types: this one for products, the next value (SERVICE_RATE) for services.
            /// </summary>
            [Description("PP")]
            OtherListType = PRODUCT_PRICE
        }

        public static String DefaultProvince { get; set; }

        /// <summary>
        /// Format used by GetDate, GetAccountAsOfStartDate and GetOpeningBalanceDate. Journal dates
        /// are compared as strings in this format.
        /// </summary>
        public static string DateFormat { get { return "yyyy-MM-dd"; } }
        
        /// <summary>
        /// Returns an upper-case ISO two-letter code, or DEFAULT_COUNTRY when the input is blank or
        /// unmatched. In both fallback cases it logs an info message (1005), prefixed by idInfo
        /// when given, and a warning (1080). For example, "canada" matches the English name and
        /// gives "CA", while "U.S.A." loses its dots and matches the three-letter code of the
        /// United States.
        /// </summary>
        public static string GetTwoLetterCountryCode(string country, string idInfo = null, string DEFAULT_COUNTRY = "CA")
        {
            country = country?.Trim();
            if (string.IsNullOrWhiteSpace(country))
            {
                var errorPrefix = !string.IsNullOrEmpty(idInfo) ? idInfo + ":" + Environment.NewLine : string.Empty;
                var errorMessage = string.IsNullOrEmpty(country)
                    ? errorPrefix + string.Format(ResourceUtil.GetString("ErrorReport_EmptyCountryCode"), DEFAULT_COUNTRY)
                    : errorPrefix + string.Format(ResourceUtil.GetString("ErrorReport_InvalidCountryCode"), country);
                Status.Info(StatusArea.ExceptionLog_Migration, 
                                errorMessage, 
                                1005, "", MessageDetailLevel.Normal);
                Status.Warn(StatusArea.ExceptionLog_Migration,
                                string.Format(ResourceUtil.GetString("ErrorReport_InvalidCountryCodeWarn"), DEFAULT_COUNTRY),
                                1080, "", MessageDetailLevel.Files);
            
                return DEFAULT_COUNTRY;
            }

            // Dots and spaces are removed only when a dot is present. So "U. K." becomes "UK", but
            // "United Kingdom" keeps its space and can still match an English name.
            if (country.Contains("."))
            {
                country = country.Replace(".", string.Empty).Replace(" ", string.Empty);
            }

            // This match is case-sensitive, so only an exact "UK" is mapped to "GB" before the
            // lookup.
            if (country.Equals("UK"))
            {
                country = "GB";
            }

            // A RegionInfo is built for every culture until one matches, so an unmatched country
            // costs a full scan of the list.
            foreach (CultureInfo culture in _cultures)
            {
                RegionInfo region = new RegionInfo(culture.Name);
                if ((string.Equals(country.Trim(), region.ThreeLetterISORegionName, StringComparison.OrdinalIgnoreCase)
                     || string.Equals(country.Trim(), region.TwoLetterISORegionName, StringComparison.OrdinalIgnoreCase)
                     || string.Equals(country.Trim(), region.EnglishName, StringComparison.OrdinalIgnoreCase))
                   )
                {
                    return region.TwoLetterISORegionName.ToUpper();
                }
            }
            var errPrefix = !string.IsNullOrEmpty(idInfo) ? idInfo + ":" + Environment.NewLine : string.Empty;
            Status.Info(StatusArea.ExceptionLog_Migration,
                            errPrefix + string.Format(ResourceUtil.GetString("ErrorReport_InvalidCountryCode"), country, DEFAULT_COUNTRY),
                            1005, "", MessageDetailLevel.Normal);
            Status.Warn(StatusArea.ExceptionLog_Migration,
                            string.Format(ResourceUtil.GetString("ErrorReport_InvalidCountryCode"), country, DEFAULT_COUNTRY),
                            1080, "", MessageDetailLevel.Files);
            return DEFAULT_COUNTRY;
        }

        /// <summary>
        /// The input is upper-cased but not trimmed. "on" passes, while " ON" fails the anchored
        /// pattern.
        /// </summary>
        public static bool IsValidCanadianRegionCode(string region)
        {
            region = region?.ToUpper();
            if (!string.IsNullOrWhiteSpace(region) && new Regex("^(AB|BC|ON|QC|NS|NB|MB|PE|SK|NL|NT|YT|NU)$").IsMatch(region))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Unknown non-blank names fall back to the default "CA" inside GetTwoLetterCountryCode, so
        /// "Atlantis" returns true here and also logs the invalid-country messages.
        /// </summary>
        public static bool IsCountryUSorCanada(string country)
        {
            if (string.IsNullOrWhiteSpace(country))
            {
                return false;
            }

            var twoLetterCountryCode = GetTwoLetterCountryCode(country, null);
            return string.Equals(twoLetterCountryCode, "US", StringComparison.OrdinalIgnoreCase) ||
                   string.Equals(twoLetterCountryCode, "CA", StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Maps null, empty or whitespace to null; any other value is returned unchanged.
        /// </summary>
        public static string GetNonEmpty(this string value)
        {
            if (string.IsNullOrWhiteSpace(value))
            {
                return null;
            }
            return value;
        }

        /// <summary>
        /// Blank input gives the localized "not applicable" resource text rather than null.
        /// </summary>
        public static string GetNonEmptyOrNull(this string value)
        {
            if (string.IsNullOrWhiteSpace(value))
            {
                return ResourceUtil.GetString("ErrorReport_NotApplicable");
            }
            return value;
        }

        /// <summary>
        /// The formatted date is never blank, so GetNonEmpty always returns it unchanged.
        /// </summary>
        public static string GetDate(DateTime dateTime)
        {
            return GetNonEmpty(dateTime.ToString(DateFormat));
        }

        /// <summary>
        /// Null or any other value falls back to CUSTOMER.
        /// </summary>
        public static DataPrefix GetDataPrefixContactType(string contactType)
        {
            if (string.Equals(contactType, "Customer", StringComparison.OrdinalIgnoreCase))
            {
                return DataPrefix.CUSTOMER;
            }

            if (string.Equals(contactType, "Vendor", StringComparison.OrdinalIgnoreCase))
            {
                return DataPrefix.VENDOR;
            }

            return DataPrefix.CUSTOMER;
        }

        /// <summary>
        /// Unlike GetDataPrefixContactType, an unknown contact type gives null here.
        /// </summary>
        public static string GetAddressTypeByContactType(string contactType)
        {
            if (string.Equals(contactType, "Customer", StringComparison.OrdinalIgnoreCase))
            {
                return "SALES";
            }
            if (string.Equals(contactType, "Vendor", StringComparison.OrdinalIgnoreCase))
            {
                return "PURCHASING";
            }
            return null;
        }

        public static DataPrefix GetDataPrefixInventoryType(bool isService)
        {
            return isService ? DataPrefix.SERVICE : DataPrefix.STOCK_ITEM;
        }

        /// <summary>
        /// Scans from the end, so when several allocations share the contact id, the last one added
        /// is returned. The id comparison is ordinal and case-sensitive.
        /// </summary>
        public static ContactAllocation FindContactAllocation(Provision Entity, string CustVenId)
        {
            if (Entity == null || Entity.business == null || Entity.business.contact_allocations == null)
            {
                return null;
            }
            for (int i = Entity.business.contact_allocations.Count - 1; i >= 0; i--)
            {
                var contactAloc = Entity.business.contact_allocations[i];
                if (!string.IsNullOrEmpty(contactAloc.contact_id) &&
                    contactAloc.contact_id.Equals(CustVenId))
                {
                    return contactAloc;
                }
            }
            return null;
        }

        /// <summary>
        /// Needs journal_lines to be a List at run time, or the cast throws. Returns -1 when no
        /// line has the ledger account id.
        /// </summary>
        public static int FindOpeningBalanceIndex(Provision Entity, string id)
        {
            return ((List<OpeningBalanceJournalLine>)Entity.business.nominal_opening_balances.journal_lines).FindIndex(
                   x => x.ledger_account_id == id);
        }

        /// <summary>
        /// "LA_0" is what GetItemId(LEDGER_ACCOUNT, "0") yields, and it is always reported as
        /// absent here, even if such an account exists.
        /// </summary>
        public static bool HasAccount(Provision Entity, string id)
        {
            if (Entity == null || Entity.business == null || Entity.business.ledger_accounts == null) return false;
            if (id == "LA_0")
                return false;
            else
                return Entity.business.ledger_accounts.Any(x => x.id == id);
        }

        /// <summary>
        /// Convert.ToString formats numbers with the current culture, which is why both '.' and ','
        /// are accepted as the decimal mark. Every part of the pattern is optional, so "" and "-"
        /// also match. "1." does not match, because a mark must be followed by digits.
        /// </summary>
        public static bool IsNumber(dynamic value)
        {
            string res = Convert.ToString(value);
            if (res == null)
            {
                return false;
            }

            if (Regex.IsMatch(res, "^\\-?[0-9]*((\\.|\\,)[0-9]+)?$"))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Reads the DescriptionAttribute of the enum field whose name ToString returns. The alias
        /// members repeat their target's description, so the text is the same whichever name comes
        /// back. A value with no named member has no field, and the call then throws.
        /// </summary>
        public static string GetDataPrefixString(DataPrefix prefix)
        {
            var attrib = prefix.GetType().GetField(prefix.ToString())
                .GetCustomAttributes(typeof(DescriptionAttribute), false);

            if (attrib.Length == 0)
                return null;
            if (attrib.Length > 1)
                Status.Debug("DataPrefix", "Have more than 1 description attribute!");

            return ((DescriptionAttribute)attrib[0]).Description;
        }

        /// <summary>
        /// Removes every underscore, both separators and any inside itemId. For example, (LINE,
        /// "5") goes from "L_5" to "L5". A blank itemId makes GetItemId return null, and Replace
        /// then throws.
        /// </summary>
        public static string GetSubItemId(DataPrefix prefix, string itemId)
        {
            return GetItemId(prefix, itemId).Replace("_", "");
        }

        public static string GetItemId(DataPrefix prefix, params string[] itemIds)
        {
            return GetItemId(new[] { prefix }, itemIds);
        }

        public static string GetItemId(DataPrefix prefix, DataPrefix prefix2, params string[] itemIds)
        {
            return GetItemId(new[] { prefix, prefix2 }, itemIds);
        }

        /// <summary>
        /// Prefixes are joined with "_", then each non-blank part is appended after its own "_".
        /// For example, (CUSTOMER, ADDRESS) with "7" gives "CUS_ADDR_7", and LINE with "3", "", "1"
        /// gives "L_3_1". When every part is blank, null is returned after a debug log.
        /// </summary>
        public static string GetItemId(DataPrefix[] prefixes, params string[] itemIds)
        {
            bool foundItemId = false;
            StringBuilder sb = new StringBuilder();

            string prefixString = string.Empty;

            foreach (var prefix in prefixes)
            {
                if (!string.IsNullOrEmpty(prefixString))
                {
                    prefixString += "_";
                }

                prefixString += GetDataPrefixString(prefix);
            }
            sb.Append(prefixString);
            foreach (string itemId in itemIds)
            {
                if (!string.IsNullOrWhiteSpace(itemId))
                {
                    sb.Append("_" + itemId);
                    foundItemId = true;
                }
            }

            if (!foundItemId)
            {
                Status.Debug("GetItemId", "ItemId is empty - " + sb.ToString());
                return null;
            }

            // Long results are swapped for a short alias here, so callers may get "ID<n>" instead
            // of the joined text.
            return CheckIdLength(sb.ToString());
        }

        /// <summary>
        /// The optional date adds a "year.month" part with an unpadded month, for example ".3" for
        /// the third month. Without a date, journal 15 becomes "J_15".
        /// </summary>
        public static string GetJournalId(string journalId, DateTime? journalDate = null)
        {
            string yearMonthSequence = journalDate.HasValue ? string.Format("{0}.{1}", journalDate.Value.Year, journalDate.Value.Month) : string.Empty;
            return BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.JOURNAL, journalId, yearMonthSequence);
        }

        /// <summary>
        /// Holds the balance as one signed total, with credit notes negative, then stores its
        /// magnitude and picks the type from its sign. For example, a CREDIT_NOTE of 50 plus 80
        /// gives 30 as an INVOICE, and an INVOICE of 20 plus -50 gives 30 as a CREDIT_NOTE. A zero
        /// result becomes INVOICE, and any other type id counts as positive.
        /// </summary>
        public static void IncreaseContactOpeningBalance(ContactOpeningBalances contactOpeningBalances, decimal amount)
        {
            decimal total = 0.00M;
            var sign = 1.00M;
            if (string.Equals(contactOpeningBalances.contact_opening_balance_type_id, "CREDIT_NOTE", StringComparison.OrdinalIgnoreCase))
            {
                sign = -1.0M;
            }

            if (contactOpeningBalances.total_amount.HasValue)
            {
                total = contactOpeningBalances.total_amount.Value * sign;
            }
            
            total = total + amount;

            contactOpeningBalances.total_amount = Math.Abs(total);
            contactOpeningBalances.contact_opening_balance_type_id = total >= 0 ? "INVOICE" : "CREDIT_NOTE";
        }

        public static void AddBankOpeningBalance(BankOpeningBalances bankOpeningBalances, decimal amount)
        {
            // Debit and credit must both have values, or .Value throws.
            decimal total = bankOpeningBalances.debit.Value - bankOpeningBalances.credit.Value;
            
            total = total + amount;

            // Both sides are cleared first so only one ends up non-zero. For example, debit 100
            // plus -150 nets -50 and leaves debit 0, credit 50.
            bankOpeningBalances.debit = bankOpeningBalances.credit = 0;
            if (total >= 0)
            {
                bankOpeningBalances.debit = total;
            }
            else
            {
                bankOpeningBalances.credit = Math.Abs(total);
            }
        }

        /// <summary>
        /// Works the same as AddBankOpeningBalance on a nominal journal line: net
        /// debit-minus-credit plus amount, stored on one side only.
        /// </summary>
        public static void AddNominalOpeningBalance(OpeningBalanceJournalLine openingBalanceJournalLine, decimal amount)
        {
            decimal total = openingBalanceJournalLine.debit.Value - openingBalanceJournalLine.credit.Value;
            
            total = total + amount;

            openingBalanceJournalLine.debit = openingBalanceJournalLine.credit = 0;
            if (total >= 0)
            {
                openingBalanceJournalLine.debit = total;
            }
            else
            {
                openingBalanceJournalLine.credit = Math.Abs(total);
            }
        }

        /// <summary>
        /// Each line's credit minus debit is added to the debit side of the opening balance, which
        /// undoes the journal's effect. A line crediting 100 raises the net debit by 100.
        /// </summary>
        public static void OffsetJournalBalances(Provision entity, Journal journal)
        {
            try
            {
                foreach (JournalLine line in journal.journal_lines ?? Enumerable.Empty<JournalLine>())
                {
                    decimal amount = line.credit.Value - line.debit.Value;
                    // Single throws when the account is missing or duplicated. The catch then logs
                    // an error and skips the remaining lines, while earlier lines stay applied.
                    if (IsNominalAccountBankAccoutType(entity.business.ledger_accounts.Single(x => x.id == line.ledger_account_id).ledger_account_type_id))
                    {
                        // Bank balances are keyed by the ledger id with its "LA" prefix text
                        // replaced by "BA". For example, "LA_12" becomes "BA_12".
                        var bankAcctId =
                            line.ledger_account_id.Replace(GetDataPrefixString(DataPrefix.LEDGER_ACCOUNT),
                                GetDataPrefixString(DataPrefix.BANK_ACCOUNT));
                        AddBankOpeningBalance(
                            entity.business.bank_opening_balances.Single(x => x.bank_account_id == bankAcctId), amount);
                    }
                    else
                    {
                        AddNominalOpeningBalance(
                            entity.business.nominal_opening_balances.journal_lines.Single(
                                x => x.ledger_account_id == line.ledger_account_id), amount);
                    }
                }
            }
            catch (Exception ex)
            {
                Status.Error(StatusArea.Migration, string.Format("Journal Id: {0} Ref: {1}, Exception:{2}", journal.id, journal.reference, ex.Message), 0);
            }
        }

        /// <summary>
        /// Rebuilds the id with GetJournalId from the same number and date, and requires both the
        /// id and the formatted date to match. More than one match makes SingleOrDefault throw,
        /// which is caught and logged as a warning.
        /// </summary>
        public static void RemoveJournalEntry(Provision entity, int journalId, DateTime journalDate)
        {
            try
            {
                if (entity.business.journals == null || entity.business.journals.Count == 0) return;
                string journalID = GetJournalId(journalId.ToString(), journalDate);
                Journal removeJournal = entity.business.journals.SingleOrDefault(x => x.id == journalID && x.date == GetDate(journalDate));
                if (removeJournal != null)
                    entity.business.journals.Remove(removeJournal);
                else
                    Status.Debug(StatusArea.Migration, "Remove journal entry: " + journalId);
            }
            catch (Exception ex)
            {
                Status.Warn(StatusArea.Migration, ResourceUtil.GetString("ErrorReport_RemoveJournalEntry") + ex.Message, 0);
            }
        }
        
        public static string GetAccountAsOfStartDate()
        {
            return SageMigration.AccountsStartDate.ToString(DateFormat);
        }

        /// <summary>
        /// Opening balances are dated the day before the migration's accounts start date.
        /// </summary>
        public static string GetOpeningBalanceDate()
        {
            var date = SageMigration.AccountsStartDate;
            date = date.AddDays(-1);
            return date.ToString(DateFormat);
        }
        
        /// <summary>
        /// BANK and LINE_OF_CREDIT match ignoring case, so both are treated as bank accounts for
        /// opening balances.
        /// </summary>
        public static bool IsNominalAccountBankAccoutType(string ledgerAccountTypeId)
        {
            if (string.IsNullOrWhiteSpace(ledgerAccountTypeId))
            {
                return false;
            }

            if (ledgerAccountTypeId.Equals("BANK", StringComparison.OrdinalIgnoreCase) || ledgerAccountTypeId.Equals("LINE_OF_CREDIT", StringComparison.OrdinalIgnoreCase))
            {
                return true;
            }
            
            return false;
        }

        /// <summary>
        /// Blank input, including null, is returned as it came; otherwise every '&lt;' and '&gt;'
        /// is removed.
        /// </summary>
        public static string StripInvalidCharacters(string field)
        {
            if (string.IsNullOrWhiteSpace(field))
            {
                return field;
            }

            foreach (var c in _invalidChars)
            {
                if (field.Contains(c))
                {
                    field = field.Replace(c.ToString(), string.Empty);
                }
            }

            return field;
        }

        /// <summary>
        /// Returns the gap between the rounded line value and the stated total. For example, qty 3
        /// at 0.335 gives 1.005, rounded away from zero to 1.01; with tax 0.10, total 1.11 and no
        /// discount, the result is 0. Null inputs count as zero.
        /// </summary>
        public static decimal CalculateTotalAmountRoundOff(decimal? quantity, decimal? unitPrice, decimal? taxAmount, decimal? totalAmount, decimal? discountAmt)
        {
            decimal qty = quantity ?? 0.00M;
            decimal price = unitPrice ?? 0.00M;
            decimal tax = taxAmount ?? 0.00M, total = totalAmount ?? 0.00M, discount = discountAmt ?? 0.00M;
            return (Math.Round((qty * price), 2, MidpointRounding.AwayFromZero) + tax - total - discount);
        }

        /// <summary>
        /// Returns false when the account is missing or its control name contains "tax" in any
        /// case; these accounts get no flag. The control name must not be null, or Contains throws.
        /// </summary>
        public static bool SetNominalAccountVisible(Provision Entity, string accountId, JournalVisiblity visibllity)
        {
            var account = Entity.business.ledger_accounts?.FirstOrDefault(l => l.id == accountId);
            if (account == null)
            {
                return false;
            }

            //Tax Account visible = false
            if (account.control_name.Contains("tax", StringComparison.InvariantCultureIgnoreCase))
            {
                return false;
            }
            
            // This comparison is case-sensitive. A BANK account returns true without any flag
            // being set.
            if (account.ledger_account_type_id == "BANK")
                return true;

            // Hidden and Do_Nothing match no case, so the method still returns true without
            // setting a flag.
            switch (visibllity)
            {
                case JournalVisiblity.EXPENSE:
                    if (!account.visible_in_expenses.HasValue || !account.visible_in_expenses.GetValueOrDefault())
                        account.visible_in_expenses = true;
                    break;
                case JournalVisiblity.OTHER_PAYMENT:
                    if (!account.visible_in_other_payments.HasValue || !account.visible_in_other_payments.GetValueOrDefault())
                        account.visible_in_other_payments = true;
                    break;
                case JournalVisiblity.SALE:
                    if (!account.visible_in_sales.HasValue || !account.visible_in_sales.GetValueOrDefault())
                        account.visible_in_sales = true;
                    break;
                case JournalVisiblity.OTHER_RECEIPT:
                    if (!account.visible_in_other_receipts.HasValue || !account.visible_in_other_receipts.GetValueOrDefault())
                        account.visible_in_other_receipts = true;
                    break;
            }

            return true;
        }

        /// <summary>
        /// Ids under 32 characters pass through unchanged. Longer ids get a stable alias: the first
        /// distinct long id becomes "ID0", the next "ID1", and a repeat of the first again returns
        /// "ID0".
        /// </summary>
        public static string CheckIdLength(string originalId)
        {
            if (originalId.Length < 32)
            {
                return originalId;
            }

            string res = null;
            if (OverSizeIds.TryGetValue(originalId, out res))
            {
                return res;
            }

            res = "ID" + OverSizeIds.Count();
            OverSizeIds.Add(originalId, res);
            return res;
        }

        /// <summary>
        /// The province is not validated: "ON" gives "CA-ON", while blank input gives null.
        /// </summary>
        public static string GetTaxAddressRegionId(string province)
        {
            if (string.IsNullOrWhiteSpace(province))
            {
                return null;
            }

            return "CA-" + province;
        }

        /// <summary>
        /// A price list is valid when some price type's id equals the id GetItemId builds from
        /// PRODUCT_PRICE and the list number, for example "PP_3" for list 3. business_settings must
        /// be non-null.
        /// </summary>
        public static bool IsPriceListIdValid(Provision Entity, int priceListId)
        {
            if (Entity.business.business_settings.product_price_types == null)
            {
                return false;
            }

            foreach (var price in Entity.business.business_settings.product_price_types)
            {
                if (price.id.Equals(GetItemId(DataPrefix.PRODUCT_PRICE, priceListId.ToStr())))
                {
                    return true;
                }
            }

            return false;
        }
    }
}
