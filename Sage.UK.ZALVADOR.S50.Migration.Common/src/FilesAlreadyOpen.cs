/*
 * Gathers a de-duplicated set of file names and, on Check, asks FileAlreadyOpen about each one. It
 * returns one error-level issue, code 9013, per file found open. Names are trimmed and lower-cased
 * as they are added, so "Data.dta " and "data.dta" count as one file.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class FilesAlreadyOpen
    {
        private readonly string _folderPath;
        private readonly List<string> _filesToCheck = new List<string>();
        public FilesAlreadyOpen(string folderPath)
        {
            _folderPath = folderPath;
        }

        /// <summary>
        /// Each list passed is merged in order through AddListOfFiles, with the same trimming and
        /// duplicate removal.
        /// </summary>
        public FilesAlreadyOpen(string folderPath, params List<string>[] fileLists) : this(folderPath)
        {
            foreach (var fileList in fileLists)
            {
                AddListOfFiles(fileList);
            }
        }

        public void AddListOfFiles(List<string> fileList)
        {
            foreach (var file in fileList)
            {
                // Normalising before the Contains test makes duplicate detection case-insensitive.
                // For example, " ACCOUNTS.DTA" and "accounts.dta" both become "accounts.dta".
                var fileName = file.Trim().ToLower();
                if (!_filesToCheck.Contains(fileName))
                    _filesToCheck.Add(fileName);
            }
        }

        public ValidationIssues Check()
        {
            var issues = new ValidationIssues();
            // A name such as "c:\data\a.dta" is used as given, while "a.dta" becomes folder path
            // plus "a.dta".
            foreach (var fileName in _filesToCheck)
            {
                // We check to see if any colon or backslashes are present.
                var path = fileName.Contains(":") || fileName.Contains("\\") ? fileName : Path.Combine(_folderPath, fileName);
                if (new FileAlreadyOpen().IsFileOpen(path))
                {
                    // The issue text uses the normalised name, not the combined path. An empty
                    // list, or no open files, returns an empty ValidationIssues.
                    var description = String.Format(Status.GetMessageString(9013), fileName);
                    issues.AddIssue(9013, description, StatusMessageSeverity.Error, StatusArea.General,
                        MessageDetailLevel.Summary, false);
                }
            }
            return issues;
        }
    }
}
