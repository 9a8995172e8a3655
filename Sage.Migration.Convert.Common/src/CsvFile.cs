/*
 * Writes CSV output to a file in Windows-1252 encoding. The constructor builds the path, can add a
 * timestamp to the name, and opens the file only if it is not already open elsewhere; otherwise it
 * logs an error and leaves ReadyForContent false. The header row is written at most once. Data
 * rows are counted so that Dispose can delete a file that received none, when the caller asked for
 * that. Entities are rendered either from their own CSV text or from field values formatted for
 * Excel.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.Common
{
    public class CsvFile : BMigration, ICsvFile
    {
        /// <summary>
        /// The short name is used only in the already-open error message. _outputFile holds the
        /// full path and is replaced when a timestamp is applied.
        /// </summary>
        private readonly string _outputFileShortName = string.Empty;
        private readonly StatusArea _statusArea;
        private readonly StreamWriter _outputStream;
        private readonly bool _deleteEmptyFile;

        /// <summary>
        /// Only data rows are counted, so a file holding just a header still counts as empty.
        /// </summary>
        private int _rowsWritten;
        private bool _headerWritten;
        private bool _disposed;
        private string _outputFile = string.Empty;

        public bool ReadyForContent { get; set; }

        public CsvFile(string filePath, string fileName, StatusArea reportingStatusArea,
            bool appendDateTimeStamp = false, bool allowUpdateOfAnExistingFile = false, bool deleteEmptyFile = false)
        {
            _outputFileShortName = fileName;
            _outputFile = Path.Combine(filePath, fileName);
            _statusArea = reportingStatusArea;
            _deleteEmptyFile = deleteEmptyFile;

            if (appendDateTimeStamp)
            {
                ApplyDateTimeStamp(filePath, fileName);
            }

            // When this is false, _outputStream stays null and any write throws
            // NullReferenceException, so callers must check ReadyForContent before writing.
            ReadyForContent = CheckFileNotAlreadyOpen();

            if (ReadyForContent)
            {
                // The append flag of StreamWriter is used here: true appends to an existing file,
                // false overwrites it.
                _outputStream = new StreamWriter(_outputFile, allowUpdateOfAnExistingFile, GetDefaultEncoding());
            }

        }

        private void ApplyDateTimeStamp(string filePath, string fileName)
        {
            // The name is split into its base and its extension without the dot; for example,
            // "report.csv" gives "report" and "csv", which go to DateTimeStampFile together with
            // the folder.
            string name = Path.GetFileNameWithoutExtension(fileName);
            string ext = Path.GetExtension(fileName);

            if (ext != null)
            {
                _outputFile = CommonFunctions.DateTimeStampFile(filePath, name, ext.Replace(".", string.Empty));
            }
        }

        private Encoding GetDefaultEncoding()
        {
            return Encoding.GetEncoding("Windows-1252");
        }

        public virtual void WriteHeaderRow(ITargetCsvEntity entity)
        {
            WriteHeaderRow(entity.CSVHeadings());
        }

        /// <summary>
        /// The headings are joined with commas without the Excel formatting that WriteRow applies
        /// to values.
        /// </summary>
        public virtual void WriteHeaderRow(ITargetEntity entity)
        {
            WriteHeaderRow(string.Join(",", entity.FriendlyFieldHeaders()));
        }

        public void WriteHeaderRow(string headings)
        {
            // Only the first call writes anything. Later calls are ignored, which lets Importer
            // call this before every row.
            if (!_headerWritten)
            {
                WriteRowToFile(headings);
                _headerWritten = true;
            }
        }

        public void WriteRow(ITargetCsvEntity entity)
        {
            WriteRow(entity.ToCSV());
        }

        public void WriteRow(ITargetEntity entity)
        {
            // Each value passes through FormatConversionForExcel: blank values become empty,
            // diacritics are removed and line feeds become spaces, so a value cannot split a CSV
            // record.
            var outFields = entity.FieldValues().Select(SanitizeField).ToList();
            WriteRow(string.Join(",", outFields));
        }

        private void WriteRowToFile(string row)
        {
            _outputStream.WriteLine(row);
        }

        public void WriteRow(string row)
        {
            WriteRowToFile(row);
            // Rows written through this overload count toward the empty-file check; header rows
            // bypass it.
            _rowsWritten++;
        }

        private string SanitizeField(string field)
        {
            return field.FormatConversionForExcel();
        }

        /// <summary>
        /// Returns true when the file is missing or was deleted, and false if any step throws.
        /// </summary>
        public bool DeleteFile()
        {
            bool isSuccessful = true;

            try
            {
                // if exist then mark it as not readonly for the delete
                if (File.Exists(_outputFile))
                {
                    FileAttributes attributes = File.GetAttributes(_outputFile);

                    // The read-only attribute is cleared first, because File.Delete throws
                    // UnauthorizedAccessException on a read-only file.
                    if ((attributes & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
                    {
                        File.SetAttributes(_outputFile, attributes & ~FileAttributes.ReadOnly);
                    }
                    File.Delete(_outputFile);
                }
            }
            catch
            {
                isSuccessful = false;
            }
            return isSuccessful;
        }

        public bool CheckFileNotAlreadyOpen()
        {
            // If file has been selected by user and is now open skip out.
            if (!new FileAlreadyOpen().IsFileOpen(_outputFile))
            {
                return true;
            }

            // Message 9013 is formatted with the short file name and logged to this file's status
            // area.
            string msg = string.Format(Status.GetMessageString(9013), _outputFileShortName);
            Status.Error(_statusArea, msg, 9013, "", null);
            return false;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // The stream is closed before any delete, so the file is no longer held open
                    // by this writer.
                    if (_outputStream != null)
                    {
                        _outputStream.Close();
                        _outputStream.Dispose();
                    }

                    // The file is deleted only when the caller asked for it and no data rows were
                    // written.
                    if (_deleteEmptyFile && _rowsWritten == 0)
                    {
                        DeleteFile();
                    }
                }
            }
            _disposed = true;
            // The base class is disposed on every call, even when this object was already
            // disposed.
            base.Dispose(disposing);
        }

    }

}
