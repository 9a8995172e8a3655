/*
 * Page model for the selected company. Setting either the company name or its path recomputes the
 * export file name, but only once both values are non-blank.
 */
using System.IO;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class SelectCompanyModel : IPageContent
    {
        private string _companyName;
        private string _companyPath;
        private string _middleGroundFileName;
        public string PageName { get; set; }

        public string CompanyName
        {
            get { return _companyName; }
            // Both setters go through SetMiddleGroundFileName, which stores the new value and
            // keeps the other one.
            set { SetMiddleGroundFileName(value, CompanyPath); }
        }

        public string CompanyPath
        {
            get { return _companyPath; }
            set { SetMiddleGroundFileName(CompanyName, value); }
        }

        public string MiddleGroundFileName
        {
            get { return _middleGroundFileName; }
        }

        /// <summary>
        /// The fields are assigned before the checks because the checks read them through the
        /// properties. While either value is blank, the previously computed file name is kept.
        /// </summary>
        private void SetMiddleGroundFileName(string companyName, string companyPath)
        {
            _companyName = companyName;
            _companyPath = companyPath;
            if (CompanyName.IsBlank()) return;
            if (CompanyPath.IsBlank()) return;

            // The file goes in the directory that contains companyPath, since companyPath is
            // treated as a file path: "C:\Data\Co\file.ext" gives "C:\Data\Co". Its base name is
            // the cleaned company name followed by " Data Export".
            _middleGroundFileName = CommonFunctions.DateTimeStampFile(Path.GetDirectoryName(companyPath), StringExtensions.StripIllegalFilenameChars(companyName) + " Data Export", "XML");

        }
    }
}
