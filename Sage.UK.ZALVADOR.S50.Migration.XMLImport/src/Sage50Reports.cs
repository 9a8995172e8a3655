/*
 * Groups three report objects, each built from one of the output PDF paths with its title key.
 * Callers can ask whether any report has content, and can have each report with content write
 * itself from the same data source and plug-in summary.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// The error, detail and summary PDF reports of a migration; only those with content are
    /// written.
    /// </summary>
    public class Sage50Reports : IMigrationReport
    {
        private OutputFileNames Files { get; }

        public Sage50Reports(OutputFileNames fileNames)
        {
            Files = fileNames;
        }

        public bool HasContent => Reports.Any(report => report.HasContent);

        public void CreateReport(string dataSource, IPluginReportSummary pluginReportInfo)
        {
            foreach (var report in Reports.Where(report => report.HasContent))
            {
                report.CreateReport(dataSource, pluginReportInfo);
            }
        }

        /// <summary>
        /// An iterator that creates three new report objects on every enumeration. HasContent and
        /// CreateReport therefore each check their own fresh instances, and nothing is cached
        /// between calls.
        /// </summary>
        private IEnumerable<IMigrationReport> Reports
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
