/*
 * Exports journal entries year by year, from the oldest history set requested down to the current
 * fiscal year, and collects every exported journal in ExportGlobals.S50Journals. For each year it
 * picks a matching set of named queries and warns when the prep-change check returns rows. It then
 * links lines to their journals and drops journals that have no lines. For every year except the
 * current one, revenue and expense amounts are summed per account, and a generated closing entry
 * reverses them into the default retained earnings account. The returned count is the sum of
 * MapEntitiesToXml results over all years.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportJournals : S50ExporterBase
    {
        public override string SectionName { get { return "Journals"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        public ExportJournals(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping) { }

        protected override int ExportEntities()
        {
            int i;
            // A non-positive year count still exports one year, the current one. For example, a
            // count of 3 gives loop values 2, 1, 0, so older years are written first.
            int history = (SageMigration.NumberYearToExport > 0) ? SageMigration.NumberYearToExport : 1;
            int values = 0;
            IEnumerable<S50Journal> journals = null;
            IEnumerable<S50JournalLine> journalLines = null;

            // The list is replaced on each run, so it holds only this call's journals, in export
            // order.
            ExportGlobals.S50Journals = new List<S50Journal>();

            Dictionary<string, S50JournalLine> mS50RevenueAccounts = null;
            Dictionary<string, S50JournalLine> mS50ExpenseAccounts = null;

            AccountCategoryMappingHelper categoryHelper = new AccountCategoryMappingHelper();
            DateTime? historyEndDateTime = null;

            for (i = history - 1; i >= 0; i--)
            {
                Query prepChangeQry = null;
                Query journalsQry = null;
                Query journalLinesQry = null;
                // Historic table sets are numbered one below the loop value and padded to two
                // digits, so i = 3 gives "02". Only the branch for i of 2 or more uses the text.
                int historyNum = (i - 1);
                string historyStr = historyNum.ToString("D2");

                if (i == 0)
                {
                    prepChangeQry = new Query 
                    { 
                        SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLCHECK_JOURNALS_PREP_CHANGE"),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };

                    journalsQry = new Query
                    {
                        SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS"),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };
                    journalLinesQry = new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS_LINES") };

                    // Historic end date.
                    historyEndDateTime = ExportGlobals.S50CompanyDate.FiscalEndDate;
                }
                else if (i == 1)
                {
                    prepChangeQry = new Query 
                    { 
                        SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLCHECK_JOURNALS_LASTYEAR_PREP_CHANGE"),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };

                    journalsQry = new Query
                    {
                        SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS_LASTYEAR"),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };
                    journalLinesQry = new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS_LINES_LASTYEAR") };

                    // Historic end date
                    historyEndDateTime = ExportGlobals.S50CompanyDate.FiscalEndDateLY;
                }
                else
                {
                    // Years two or more back insert historyStr into the historic query templates.
                    // Their end date comes from the history set whose HistSet equals i - 1; it is
                    // null when there are no history dates or no such set, and SingleOrDefault
                    // throws if several sets match.
                    prepChangeQry = new Query 
                    { 
                        SqlQuery = string.Format(Utility.GetQueryStr("S50_SCANNER_SQLCHECK_JOURNALS_HISTORIC_PREP_CHANGE"), historyStr),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };

                    journalsQry = new Query
                    {
                        SqlQuery = string.Format(Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS_HISTORIC"), historyStr),
                        Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
                    };
                    journalLinesQry = new Query { SqlQuery = string.Format(Utility.GetQueryStr("S50_SCANNER_SQLSELECT_JOURNALS_LINES_HISTORIC"), historyStr) };

                    // Historic end date
                    historyEndDateTime = ExportGlobals.S50CompanyDate.S50CompanyHistDates
                        ?.SingleOrDefault(x => x.HistSet == (i - 1))?.FiscalEndDate;
                }

                IEnumerable<S50Journal> prepChangedJournals = null;
                // Any row from the prep-change query adds one warning for this year. A no-data
                // result adds nothing, and the export of that year goes on.
                if (this.GetEntities<S50Journal>(ref prepChangedJournals, prepChangeQry) == PreScan.Data)
                {
                    if (prepChangedJournals != null && prepChangedJournals.Count() > 0)
                    {
                        Status.Warn(StatusArea.SageStage, ResourceUtil.GetString("#ErrorReport_Warn_PrepLinkAccountChanged#"), 0);
                    }
                }

                // A year is skipped entirely when either the journals or their lines report no
                // data. The same journals and journalLines variables are overwritten for each
                // year.
                if (this.GetEntities<S50Journal>(ref journals, journalsQry) == PreScan.Data && this.GetEntities<S50JournalLine>(ref journalLines, journalLinesQry) == PreScan.Data)
                {
                    // Stores the journal lines that make up the profit and loss
                    mS50RevenueAccounts = new Dictionary<string, S50JournalLine>();
                    mS50ExpenseAccounts = new Dictionary<string, S50JournalLine>();
                    
                    foreach (S50Journal s50Journal in journals)
                    {
                        // Lines are matched to journals by JournalId and fixed with ToList, so the
                        // tracking step and the later line count read the same lines.
                        var journalLineResults = journalLines.Where(line => line != null && line.JournalId == s50Journal.Id).ToList();
                        s50Journal.JournalLines = journalLineResults;

                        if (i != 0)
                        {
                            // Track any revenue or expense balances for Y-1 to Oldest
                            TrackRevenueExpenseAccounts(categoryHelper, mS50RevenueAccounts, mS50ExpenseAccounts, journalLineResults);
                        }
                    }

                    // The filter is deferred, so the later Count, Last and mapping calls each run
                    // it again over the linked journals.
                    journals = journals.Where(x => x.JournalLines.Count() > 0);

                    // Generate a new journal entry for any prior depreciation complete years.
                    // First History (i==0) will be current year and hence should not be part of such calculations.
                    if (i != 0 && journals.Count() > 0)
                    {
                        // The closing entry takes the id after the last remaining journal's id, so
                        // last id 57 gives 58. It is dated at the year's fiscal end, or at that
                        // journal's date when no end date was found. A null result means every
                        // tracked total was zero, so nothing is appended.
                        S50Journal yearEndJournalEntry = GenerateClosingYearJournalEntry(journals.Last().Id + 1,
                            (historyEndDateTime ?? journals.Last().Date),
                            mS50RevenueAccounts,
                            mS50ExpenseAccounts);

                        List<S50Journal> journalsLst = journals.ToList();
                        if (yearEndJournalEntry != null)
                        {
                            journalsLst.Add(yearEndJournalEntry);
                        }
                        journals = journalsLst.AsEnumerable();
                    }

                    // Both the mapping and the global list receive this year's journals, including
                    // any appended closing entry.
                    values += MapEntitiesToXml<S50Journal, Journal>(ref journals);
                    ExportGlobals.S50Journals.AddRange(journals);
                }
            }

            return values;
        }

        /// <summary>
        /// Tracks all the journal lines that affect the Revenue and Expense Accounts
        /// These are used to calculate an entry to bring the Revenue / Expense accounts to 0
        /// and put the YTD value in Retained Earnings accounts.
        /// </summary>
        /// <param name="s50RevenueAccounts"></param>
        /// <param name="s50ExpenseAccounts"></param>
        /// <param name="journalLines"></param>
        private void TrackRevenueExpenseAccounts(AccountCategoryMappingHelper categoryHelper, Dictionary<string, S50JournalLine> s50RevenueAccounts,
                Dictionary<string, S50JournalLine> s50ExpenseAccounts, List<S50JournalLine> journalLines)
        {
            // Only lines whose account group resolves to REVENUE or EXPENSE are kept, and a null
            // list returns without change. The group lookup runs again for each kept line to
            // choose the target dictionary.
            IEnumerable<S50JournalLine> filteredAccounts = journalLines?.Where(x => (categoryHelper.GetS50AccountGroup(x.AccountID) == "REVENUE" ||
                categoryHelper.GetS50AccountGroup(x.AccountID) == "EXPENSE"));

            if (filteredAccounts == null)
                return;

            foreach (S50JournalLine line in filteredAccounts)
            {
                Dictionary<string, S50JournalLine> acctCollection = (categoryHelper.GetS50AccountGroup(line.AccountID) == "REVENUE") ? s50RevenueAccounts : s50ExpenseAccounts;
                string tmpAccount = line.AccountID.ToString();

                // The first line seen for an account creates a copy that carries only the account
                // fields, keyed by the account id text. Later lines on the same account add into
                // that copy's Amount, so the journal's own lines are never changed.
                if (!acctCollection.ContainsKey(tmpAccount))
                {
                    // Need to clone the other variable.
                    var line_copy = new S50JournalLine();
                    line_copy.AccountID = line.AccountID;
                    line_copy.AccountClass = line.AccountClass;
                    line_copy.AccountDptID = line.AccountDptID;
                    line_copy.AccountName = line.AccountName;
                    line_copy.AccountNameF = line.AccountNameF;
                    acctCollection.Add(tmpAccount, line_copy);
                }

                // Tracking the amount in dictionary instead of the line is required 
                // because a same account might be used across different journal entries
                // so, lines can't be trusted.
                acctCollection[tmpAccount].Amount += line.Amount;
            }
        }

        /// <summary>
        /// Based on the data provided for Revenue and Expense accounts, generates a JE (Journal entry in Sage 50)
        /// such that the YTD POST,POST_F and UPDAT_F values become 0
        /// and the YTD remaining value is posted to Retained Earnings account.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="dateTime"></param>
        /// <param name="s50RevenueAccounts"></param>
        /// <param name="s50ExpenseAccounts"></param>
        /// <returns></returns>
        private S50Journal GenerateClosingYearJournalEntry(int id, DateTime dateTime, Dictionary<string, S50JournalLine> s50RevenueAccounts, Dictionary<string, S50JournalLine> s50ExpenseAccounts)
        {
            var journalEntry = new S50Journal();
            journalEntry.Id = id;
            journalEntry.Date = dateTime;
            // The reference is the FiscalEnd_JE resource text formatted with the entry date's
            // year.
            journalEntry.Reference = string.Format(ResourceUtil.GetString("FiscalEnd_JE"), dateTime.Year);

            journalEntry.JournalLines = new List<S50JournalLine>();

            // Revenue totals are added and expense totals subtracted before each is negated. For
            // example, revenue 150 and expense 60 give lines of -150 and -60 and a retained
            // earnings amount of 90.
            decimal retainedEarnings = decimal.Zero;
            // Line numbers run from 1 through the revenue lines, then the expense lines, then any
            // retained earnings line.
            int iCounter = 1;

            // Generate reversals for the Revenue accounts.
            if (s50RevenueAccounts != null)
            {
                // Accounts whose summed amount is zero are skipped. The tracked line objects are
                // reused as entry lines, so their JournalId, LineNum and Amount are overwritten.
                // The dictionaries are rebuilt for each year, so these changes do not reach
                // another year.
                foreach (var acct in s50RevenueAccounts)
                {
                    if (acct.Value.Amount == decimal.Zero)
                    {
                        continue;
                    }

                    S50JournalLine jLine = acct.Value;
                    jLine.JournalId = journalEntry.Id;
                    jLine.LineNum = iCounter++;

                    // Track accumulated amount.
                    retainedEarnings = retainedEarnings + jLine.Amount;

                    // Negate the value.
                    jLine.Amount = jLine.Amount * (-1);

                    journalEntry.JournalLines.Add(jLine);
                }
            }

            // Generate reversals for the Expense accounts.
            if (s50ExpenseAccounts != null)
            {
                foreach (var acct in s50ExpenseAccounts)
                {
                    if (acct.Value.Amount == decimal.Zero)
                    {
                        continue;
                    }

                    S50JournalLine jLine = acct.Value;
                    jLine.JournalId = journalEntry.Id;
                    jLine.LineNum = iCounter++;

                    // Track accumulated amount.
                    retainedEarnings = retainedEarnings - jLine.Amount;

                    // Negate the value.
                    jLine.Amount = jLine.Amount * (-1);
                    journalEntry.JournalLines.Add(jLine);
                }
            }

            // Check if lines are empty, return null.
            if (retainedEarnings == decimal.Zero && journalEntry.JournalLines.Count == 0)
            {
                return null;
            }

            // Balance is already zero, return.
            if (retainedEarnings == decimal.Zero)
            {
                return journalEntry;
            }

            // Add an entry retained earnings move.
            S50JournalLine reLine = new S50JournalLine();
            reLine.JournalId = journalEntry.Id;
            reLine.LineNum = iCounter++;
            reLine.AccountID = ExportGlobals.S50LinkedAccount.DefaultRetainedEarnings;
            reLine.AccountName = reLine.AccountID.ToString();
            reLine.AccountNameF = reLine.AccountID.ToString();
            reLine.AccountClass = (int)S50AccountRange.S50AccountClass.Equity;
            reLine.Amount = retainedEarnings;
            journalEntry.JournalLines.Add(reLine);

            return journalEntry;
        }
    }
}
