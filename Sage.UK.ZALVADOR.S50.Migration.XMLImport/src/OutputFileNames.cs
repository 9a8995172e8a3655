/*
 * Builds the full paths of the summary, errors and detailed PDF reports once, from the company
 * name and output folder. The two file lists are always empty.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class OutputFileNames : IOutputFileNames
    {
        public OutputFileNames(string companyName, string outputFolder)
        {
            // Each template is filled with the company name, for example "Acme" gives "Acme
            // Summary Report". The result is then passed to CommonFunctions.DateTimeStampFile with
            // the folder and the "pdf" suffix, and trimmed.
            PdfSummary = GetFileName(companyName, outputFolder, _pdfSummaryTemplate, _pdfSuffix);
            PdfErrors = GetFileName(companyName, outputFolder, _pdfErrorsTemplate, _pdfSuffix);
            PdfDetailed = GetFileName(companyName, outputFolder, _pdfDetailedTemplate, _pdfSuffix);
        }

        #region File Name Templates

        //File Name Suffixes
        private const string _pdfSuffix = "pdf";
        private const string _pdfSummaryTemplate = "{0} Summary Report";
        private const string _pdfErrorsTemplate = "{0} Errors And Warnings";
        private const string _pdfDetailedTemplate = "{0} Detailed Report";
        #endregion

        #region File Names

        public string PdfSummary { get; private set; }
        public string PdfErrors { get; private set; }
        public string PdfDetailed { get; private set; }

        #endregion

        private string GetFileName(string companyName, string outputFolder, string template, string suffix)
        {
            return CommonFunctions.DateTimeStampFile(outputFolder, string.Format(template, companyName), suffix).Trim();
        }

        /// <summary>
        /// Returns a new empty list on every call.
        /// </summary>
        public List<string> FilesToCheck()
        {
            return new List<string>();
        }

        /// <summary>
        /// Also a new empty list each time, so nothing is deleted before the import.
        /// </summary>
        public List<string> FilesToDeleteBeforeImporting()
        {
            return new List<string>();
        }
    }
}
