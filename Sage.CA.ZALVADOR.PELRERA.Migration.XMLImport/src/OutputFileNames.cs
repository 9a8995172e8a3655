/*
 * Derives every output file path for one company: it makes sure a subfolder named after
 * SageMigration.DestinationProductName exists, then builds each name from a template, the company
 * name with invalid file-name characters removed, and an extension. It also lists which of those
 * files are checked before migrating and which are deleted before importing.
 */
using System.Collections.Generic;
using System.IO;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport
{
    public class OutputFileNames : IOutputFileNames
    {
        const string _pdfSummaryTemplate   = "{0} - #OutputFileName_Summary#";
        const string _pdfDetailedTemplate  = "{0} - #OutputFileName_Detailed#";
        const string _pdfErrorsTemplate    = "{0} - #OutputFileName_Errors#";
        /// <summary>
        /// Workbook and employee templates share the same text and differ only by extension, xlsx
        /// versus csv.
        /// </summary>
        const string _workbookTemplate     = "{0} #OutputFileName_PELRERA_Employees#";
        const string _employeesTemplate    = "{0} #OutputFileName_PELRERA_Employees#";

        public string Employees { get; private set; }

        public string PdfSummary { get; private set; }

        public string PdfDetailed { get; private set; }

        public string PdfErrors { get; private set; }

        public string WorkbookFile { get; private set; }

        public OutputFileNames(string companyName) : this(companyName, "")
        {
        }

        public OutputFileNames(string companyName, string outputFolder)
        {
            // With the one-argument constructor the folder is empty, so this becomes a backslash
            // followed by the product name.
            string output = outputFolder + "\\" + SageMigration.DestinationProductName;

            if (!Directory.Exists(output))
            {
                Directory.CreateDirectory(output);
            }

            PdfSummary   = GetFileName(companyName, output, _pdfSummaryTemplate, "pdf");
            PdfDetailed  = GetFileName(companyName, output, _pdfDetailedTemplate, "pdf");
            PdfErrors    = GetFileName(companyName, output, _pdfErrorsTemplate, "pdf");
            WorkbookFile = GetFileName(companyName, output, _workbookTemplate, "xlsx");
            Employees    = GetFileName(companyName, output, _employeesTemplate, "csv");
        }

        string GetFileName(string companyName, string outputFolder, string template, string suffix)
        {
            // Splitting on invalid characters and rejoining drops them, so "A/B Ltd" becomes "AB
            // Ltd"; a null company name throws here.
            string scrubbedCompanyName = string.Join("", companyName.Split(Path.GetInvalidFileNameChars()));

            // The folder, formatted name and extension go to CommonFunctions.DateTimeStampFile,
            // and its result is trimmed of surrounding whitespace.
            return CommonFunctions.DateTimeStampFile(outputFolder, string.Format(template, scrubbedCompanyName), suffix).Trim();
        }

        public List<string> FilesToCheck()
        {
            // Only the summary PDF, errors PDF and employees file are checked; the detailed PDF
            // and workbook are not.
            return new List<string>()
            {
                PdfSummary,
                PdfErrors,
                Employees
            };
        }

        public List<string> FilesToDeleteBeforeImporting()
        {
            return new List<string>()
            {
                Employees
            };
        }
    }
}
