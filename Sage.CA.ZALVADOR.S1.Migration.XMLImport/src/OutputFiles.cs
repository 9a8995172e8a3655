/*
 * Works out the file paths for one company's migration outputs and writes the PDF reports into
 * them. OutputFileNames makes sure a folder named after the destination product exists under the
 * output folder. It strips characters that are invalid in file names from the company name and
 * puts the result into each template before stamping the name. MigrationReports keeps those names
 * and writes the error, detail and summary reports, skipping any that have no content.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport
{
    public class OutputFileNames: IOutputFileNames
    {
        private const string _pdfSummaryTemplate = "{0} - #OutputFileName_Summary#";
        private const string _pdfDetailedTemplate = "{0} - #OutputFileName_Detailed#";
        private const string _pdfErrorsTemplate = "{0} - #OutputFileName_Errors#";
        private const string _jsonOutputTemplate = "{0} - #OutputFileName_JsonData#";
        public string PdfSummary { get; private set; }
        public string PdfDetailed { get; private set; }
        public string PdfErrors { get; private set; }
        public string OutputFile { get; private set; }

        /// <summary>
        /// Passing an empty folder builds the path from a leading backslash and the product name
        /// alone.
        /// </summary>
        public OutputFileNames(string companyName): this(companyName, "")
        {
        }

        public OutputFileNames(string companyName, string outputFolder)
        {
            // All four files share this product subfolder, which is created here if it is missing,
            // so the reports can be written later.
            string path = outputFolder + "\\" + SageMigration.DestinationProductName;
            if (!Directory.Exists(path))
            {
                Directory.CreateDirectory(path);
            }
            PdfSummary = GetFileName(companyName, path, _pdfSummaryTemplate, "pdf");
            PdfDetailed = GetFileName(companyName, path, _pdfDetailedTemplate, "pdf");
            PdfErrors = GetFileName(companyName, path, _pdfErrorsTemplate, "pdf");
            OutputFile = GetFileName(companyName, path, _jsonOutputTemplate, "json");

        }

        private string GetFileName(string companyName, string outputFolder, string template, string suffix)
        {
            // Splitting on invalid characters and joining with nothing removes them, e.g. "A/B
            // Ltd" becomes "AB Ltd"; companyName must not be null because Split is called on it.
            string fileName = string.Join("", companyName.Split(Path.GetInvalidFileNameChars()));
            return CommonFunctions.DateTimeStampFile(outputFolder, string.Format(template, fileName), suffix).Trim();
        }

        public List<string> FilesToCheck()
        {
            // Lists every output path so the pre-migration scan can report any that are already
            // open.
            return new List<string> { PdfSummary, PdfDetailed, PdfErrors, OutputFile };
        }

        
        public List<string> FilesToDeleteBeforeImporting()
        {
            // Only the JSON data file is listed; the PDF reports are not.
            return new List<string> { OutputFile };
        }
    }

    public class MigrationReports: IMigrationReport
    {

        private OutputFileNames Files { get; set; }
        public MigrationReports(OutputFileNames fileNames)
        {
            Files = fileNames;
        }
        /// <summary>
        /// Indicates whether there is anything meaningful in the report.
        /// </summary>
        public bool HasContent { get { return Reports.Any(report => report.HasContent); } }

        /// <summary>
        /// Create the report
        /// </summary>
        /// <param name="dataSource"></param>
        /// <param name="pluginReportInfo"></param>
        public void CreateReport(string dataSource, IPluginReportSummary pluginReportInfo)
        {
            // Reports with no content are skipped, so no empty PDF is produced.
            foreach (var report in Reports.Where(report => report.HasContent))
            {
                report.CreateReport(dataSource, pluginReportInfo);
            }
        }

        /// <summary>
        /// Each enumeration builds new report objects, so HasContent and CreateReport do not share
        /// instances; the order is errors, detail, summary.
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
