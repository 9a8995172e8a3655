/*
 * Exports the journal entries tied to unpaid invoices to the Journals section and records them for
 * other code. ExportEntities builds three stored queries with fiscal-date filters and warns when
 * the prepayment-change query returns rows. It then loads journals and their lines, attaches each
 * journal's lines, drops journals with no lines and maps the rest into Journal XML objects. The
 * exported journals are also added to the static ExportGlobals.S50Journals list, which is reset at
 * the start of every run.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportUnpaidJournalEntry : S50ExporterBase
    {
        #region Constructors
        public ExportUnpaidJournalEntry(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }
        #endregion

        #region Properties

        public override string SectionName
        {
            get { return "Journals"; }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        #endregion

        #region Methods

        protected override int ExportEntities()
        {
            // Reset first so the shared list holds only this run's journals. It stays empty if
            // either load below does not return PreScan.Pass.
            ExportGlobals.S50Journals = new List<S50Journal>();
            IEnumerable<S50Journal> sourceJournal = null;
            IEnumerable<S50JournalLine> sourceJournalLines = null;
            AccountCategoryMappingHelper accountCategoryMappingHelper = new AccountCategoryMappingHelper();

            int cntItem = 0;
            Query QUERY_UNPAID_INVOICE_JOURNALS;
            Query QUERY_UNPAID_INVOICE_JOURNALS_LINES;
            Query QUERY_UNPAID_INVOICE_JOURNALS_PREP_CHANGE;
            // Each GetFiscalDateFilter() call adds one filter entry. This query and the journals
            // query carry five entries each, and the lines query carries four.
            QUERY_UNPAID_INVOICE_JOURNALS_PREP_CHANGE = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_INVOICE_JOURNALS_PREP_CHANGE"),
                Filter = new List<QueryFilter>()
                {
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter()
                }
            };
            QUERY_UNPAID_INVOICE_JOURNALS = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_INVOICE_JOURNALS"),
                Filter = new List<QueryFilter>()
                {
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter()
                }
            };
            QUERY_UNPAID_INVOICE_JOURNALS_LINES = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_UNPAID_INVOICE_JOURNALS_LINES"),
                Filter = new List<QueryFilter>()
                {
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter(),
                    Utility.GetFiscalDateFilter()
                }
            };
            // Reads the company dates loaded by ExportGlobals. If none were loaded, S50CompanyDate
            // is null and this line throws, so that export must run first.
            var minimumFiscalDate = ExportGlobals.S50CompanyDate.FiscalEndDate;

            IEnumerable<S50Journal> prepaymentChanged = null;
            // The prepayment-change result is used only to raise a warning; it neither stops nor
            // changes the journal export.
            if (GetEntities(ref prepaymentChanged, QUERY_UNPAID_INVOICE_JOURNALS_PREP_CHANGE) == PreScan.Pass)
            {
                if (prepaymentChanged != null && prepaymentChanged.Count() > 0)
                {
                    Status.Warn(StatusArea.Reports, ResourceUtil.GetString("#ErrorReport_Warn_PrepLinkAccountChanged#"));
                }
            }

            // Both loads must return PreScan.Pass, otherwise nothing is mapped and 0 is returned.
            // Because of the short-circuit, the lines load is skipped when the journal load fails.
            if (GetEntities(ref sourceJournal, QUERY_UNPAID_INVOICE_JOURNALS) == PreScan.Pass &&
                GetEntities(ref sourceJournalLines, QUERY_UNPAID_INVOICE_JOURNALS_LINES) == PreScan.Pass)
            {
                // Lines are matched to journals by JournalId, skipping null lines; for example,
                // journal 7 gets every line with JournalId 7.
                foreach (var sourceData in sourceJournal)
                {
                    List<S50JournalLine> noneARAPLines = (from line in sourceJournalLines
                                                          where line != null && line.JournalId == sourceData.Id
                                                          select line).ToList();
                    sourceData.JournalLines = noneARAPLines;
                   
                }

                // Where is deferred, so the filter runs again when AddRange enumerates the
                // sequence, unless MapEntitiesToXml has replaced the reference.
                sourceJournal = sourceJournal.Where(x => x.JournalLines.Count() > 0);
                //Batch with count 0 will not be exported
                cntItem += MapEntitiesToXml<S50Journal, Journal>(ref sourceJournal);

                ExportGlobals.S50Journals.AddRange(sourceJournal);
            }
            return cntItem;
        }

        #endregion
    }
}
