/*
 * Wraps three PDF reports (errors, detail, summary) built from the output file names and produces
 * only those that have content. Each read of Reports builds fresh report objects, so HasContent
 * and CreateReport each work on their own instances.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport
{
    public class MigrationReports : IMigrationReport
    {
        OutputFileNames Files { get; set; }

        public bool HasContent
        {
            // True if at least one of the three reports has content; false only when all are
            // empty.
            get { return Reports.Any(report => report.HasContent); }
        }

        public MigrationReports(OutputFileNames fileNames)
        {
            Files = fileNames;
        }

        public void CreateReport(string dataSource, IPluginReportSummary pluginReportInfo)
        {
            foreach (var report in Reports.Where(report => report.HasContent))
            {
                report.CreateReport(dataSource, pluginReportInfo);
            }
        }

        IEnumerable<IMigrationReport> Reports
        {
            get
            {
                yield return new ErrorReport(Files.PdfErrors, "#MigrationErrorReport_Title#");
                yield return new DetailReport(Files.PdfDetailed, "#MigrationDetailReport_Title#");
                yield return new SummaryReport(Files.PdfSummary, "#MigrationSummaryReport_Title#");
            }
        }
    }
}
