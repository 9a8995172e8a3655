using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Writes one workbook as a stream: StartWorkBook, then StartSheet/rows/EndSheet per sheet,
    /// then EndWorkBook, then Dispose. Only one sheet's writer is open at a time, so a sheet must
    /// be ended before the next one starts.
    /// </summary>
    public class OpenXmlWorkBook : IDisposable, IOpenXmlWriter
    {
        /// <summary>
        /// The names of the header fields written by WriteHeaderRow.
        /// </summary>
        private List<string> _headerFields;

        /// <summary>
        /// If this {SpreadsheetDocument} is set to null, there was a reference to it, and all changes sink into the file.
        /// </summary>
        private SpreadsheetDocument Document { get; set; }

        /// <summary>
        /// If this {WorkbookPart} is set to null, there was a reference to it, and all changes sink into the file.
        /// </summary>
        private WorkbookPart WorkbookPart { get; set; }

        /// <summary>
        /// the _workSheets object will keep track of our worksheets and manage them all apropriately  
        /// </summary>
        private Sheets WorkSheets { get; set; }

        /// <summary>
        /// This is the open XML writer.  Open XML workbooks are created using XML streams, like a handwritten XML file.
        /// </summary>
        private OpenXmlWriter Writer { get; set; }

        /// <summary>
        /// Stores a list of shared strings to be written to the shared string table. A map of (shared string,index) value.
        /// </summary>
        private Dictionary<string, Int32> SharedStrings { get; set; }

        /// <summary>
        /// The counter of the number of sheets
        /// </summary>
        private uint SheetCount { get; set; }

        /// <summary>
        /// Creates a new instance of the Open XML Workbook Component
        /// </summary>
        /// <param name="fileName">The Location and Filename to save the Currency Address Exchange</param>
        /// <param name="stylesheet">The stylesheet to use with this workbook</param>
        public OpenXmlWorkBook(string fileName, IStyleSheet stylesheet)
        {
            // Creating the package overwrites any existing file at this path. The styles part is
            // added here, so style indexes 1 and 2 used by the row writers must exist in the
            // supplied stylesheet.
            Document = SpreadsheetDocument.Create(fileName, SpreadsheetDocumentType.Workbook);
            WorkbookPart = Document.AddWorkbookPart();
            SharedStrings = new Dictionary<string, int>();
            SaveStyleSheet(stylesheet);
            // Sheet ids start at 1 and go up by one for each StartSheet call, so every sheet gets
            // a distinct id.
            SheetCount = 1;
        }

        /// <summary>
        /// This method creates a new Open XML Workbook.
        /// No other methods will work until this method is called first.
        /// </summary>
        public void StartWorkBook()
        {
            WorkbookPart.Workbook = new Workbook();
            // WorkSheets must be set here before StartSheet runs, or StartSheet fails with a null
            // reference.
            WorkSheets = WorkbookPart.Workbook.AppendChild<Sheets>(new Sheets());
        }

        /// <summary>
        /// This method should be called after all the sheets have been created and populated.
        /// </summary>
        public void EndWorkBook()
        {
            // Shared strings are collected across all sheets, so the table can only be written
            // once every sheet is finished.
            SaveSharedStrings();
        }

        /// <summary>
        /// This method adds a new sheet to this workbook.
        /// The method EndSheet must be called once all rows have been inserted to make this sheet valid.
        /// </summary>
        /// <exception cref="ExcelSecurityException">
        /// Contents of the String make it unsafe to place in Excel.
        /// </exception>
        /// <param name="sheetName">The name of the sheet to create.</param>
        public void StartSheet(string sheetName)
        {
            WorksheetPart sheetPart = WorkbookPart.AddNewPart<WorksheetPart>();
            Sheet sheet = new Sheet()
            {
                Id = WorkbookPart.GetIdOfPart(sheetPart),
                SheetId = SheetCount++,
                Name = sheetName
            };
            WorkSheets.Append(sheet);
            // This replaces the previous sheet's writer. EndSheet must have closed that writer
            // first, or its part is left unfinished.
            Writer = OpenXmlWriter.Create(sheetPart);
            Writer.WriteStartElement(new Worksheet());
            Writer.WriteStartElement(new SheetData());
        }


        /// <summary>
        /// writes a header row
        /// header fields cannot be made hidden
        /// </summary>
        /// <exception cref="ExcelSecurityException">
        /// Contents of the String make it unsafe to place in Excel.
        /// </exception>
        /// <param name="headers">A list of headers to write as an enumeration</param>
        public void WriteHeaderRow(IEnumerable<object> headers)
        {
            Writer.WriteStartElement(new Row());
            // Header names are kept so that a security exception in a later data row can name its
            // column.
            _headerFields = new List<string>();

            foreach (object header in headers)
            {
                // cell format 2 is a header line
                List<OpenXmlAttribute> attributes = new OpenXmlAttribute[] { new OpenXmlAttribute("s", null, "2") }.ToList();

                // WriteCell throws after the cell is already written, so a header exception leaves
                // this row open and unclosed.
                WriteCell(header, attributes);
                _headerFields.Add(header.ToString());
            }
            // End the row element
            Writer.WriteEndElement();
        }

        /// <summary>
        /// Write rowData to a hidden row, as excel comboboxes have a 255 char limitation
        /// </summary>
        /// <param name="rowData">Collection of data to save</param>
        public void WriteHiddenRow(IEnumerable<object> rowData)
        {
            WriteHiddenRowHelper(null, rowData);
        }

        /// <summary>
        /// A row passed in by the caller keeps its own settings, such as RowIndex. When none is
        /// given, a new hidden row with no index is used.
        /// </summary>
        private void WriteHiddenRowHelper(Row row, IEnumerable<object> rowData)
        {
            if (row == null)
            {
                row = new Row();
                row.Hidden = true;
            }

            Writer.WriteStartElement(row);

            foreach (object data in rowData)
            {
                // cell format 1 is a hidden field
                List<OpenXmlAttribute> attributes = new OpenXmlAttribute[] { new OpenXmlAttribute("s", null, "1") }.ToList();
                WriteCell(data, attributes);
            }
            // End the row element
            Writer.WriteEndElement();
        }

        /// <summary>
        /// This method writes a 'Row' to a 'Worksheet'.
        /// Fields will have data validation if the payload was setup for it.
        /// field value changes if value has more than 255 chars, and data validation applies to it.
        /// </summary>
        /// <exception cref="ExcelSecurityException">
        /// Security exceptions about what cannot be in a given field (fx. formula in a field not typed as a formula),
        /// or some other injection attack vector.
        /// </exception>
        /// <param name="rowData">The data cells to write to the data row.</param>
        public void WriteDataRow(IEnumerable<object> rowData)
        {
            // will store security exceptions which are then written to the main log later
            ExcelSecurityExceptions exceptions = new ExcelSecurityExceptions();

            Writer.WriteStartElement(new Row());
            int columnNumber = 0;
            // The data is copied into a list so it is enumerated only once and its Count can be
            // compared with the header count.
            List<Object> rowList = rowData.ToList();
            foreach (Object data in rowList)
            {
                try
                {
                    // cell format 1 is a hidden yellow data field
                    List<OpenXmlAttribute> attributes = new OpenXmlAttribute[] { new OpenXmlAttribute("s", null, "1") }.ToList();
                    // An unsafe value is still written. The exception is only collected so the
                    // rest of the row is finished and the row element stays well formed.
                    WriteCell(data, attributes);
                }
                catch (ExcelSecurityException securityException)
                {
                    securityException.FieldName = HeaderFieldName(columnNumber, rowList.Count());
                    exceptions.AddException(securityException);
                }
                columnNumber++;
            }
            // End the row element
            Writer.WriteEndElement();

            // All of the row's failures are thrown together after the row is closed, so the sheet
            // can still be ended normally.
            if (exceptions.Count() > 0)
            {
                throw exceptions;
            }
        }

        /// <summary>
        /// Returns an empty name when the column lies beyond the headers or the row width differs
        /// from the header count, because the columns may not line up. This needs WriteHeaderRow to
        /// have run first, since _headerFields is null until then.
        /// </summary>
        private string HeaderFieldName(int columnNumber, int expectedNumberOfColumns)
        {
            // if column is greater than the columns of headers we have recorded
            // return blank
            if (columnNumber >= _headerFields.Count)
            {
                return string.Empty;
            }

            // also header fields should be considered invalid if
            // number of columns don't match
            if (expectedNumberOfColumns != _headerFields.Count)
            {
                return string.Empty;
            }

            return _headerFields[columnNumber];
        }

        /// <summary>
        /// This method ends the sheet.  This method must be called before the next 'StartSheet' method can be called.
        /// </summary>
        public void EndSheet(object dataValidations)
        {
            // set up data validations, if any specified
            DataValidations myValidations = null;
            if (dataValidations != null)
            {
                myValidations = (DataValidations)dataValidations;
                // This must run before SheetData closes, because it can append hidden rows to that
                // element.
                CheckDataValidations(myValidations);
            }

            // close the workbook
            Writer.WriteEndElement();

            // if there was dataValidations specified, write the object
            if (myValidations != null)
            {
                // In the worksheet schema, dataValidations comes after sheetData, so this element
                // is written only after sheetData is closed.
                Writer.WriteElement(myValidations);
            }

            // End the worksheet element
            Writer.WriteEndElement();
            Writer.Close();
            Writer.Dispose();
        }

        /// <summary>
        /// This method writes data to a cell based on the type specified in the value field.
        /// This method helps in preventing injection attacks, and setting appropriate cell types.
        /// Having cell attributes other than type in list causes an error at "write element".
        /// </summary>
        /// <param name="value">The value to put into the cell in the current row.</param>
        /// <param name="attributes">List of attributes for the row, For example 'list styleId'.</param>
        public void WriteCell(object value, List<OpenXmlAttribute> attributes = null)
        {
            if (attributes == null)
            {
                attributes = new List<OpenXmlAttribute>();
            }
            
            // Null is written as an empty shared string.
            if (value == null)
            {
                value = string.Empty;
            }

            // set the type of data and write the correct format
            CellValues type = GetCellValueType(value);
            switch (type)
            {
                case CellValues.InlineString:
                    attributes.Add(new OpenXmlAttribute("t", null, "inlineStr"));
                    Writer.WriteStartElement(new Cell(), attributes);
                    // This branch is not reached, because GetCellValueType never returns
                    // InlineString.
                    Writer.WriteElement(new InlineString(new Text(ExcelSafety.AsExcelSafeString(value.ToString()))));
                    break;


                case CellValues.SharedString:
                    attributes.Add(new OpenXmlAttribute("t", null, "s"));
                    Writer.WriteStartElement(new Cell(), attributes);

                    var valueStringExcelSafe = ExcelSafety.AsExcelSafeString(value.ToString());
                    if (!SharedStrings.ContainsKey(valueStringExcelSafe))
                    {
                        // The index is the count at the time of insertion, so indexes are 0, 1, 2
                        // in first-seen order. This matches the order SaveSharedStrings writes,
                        // because the dictionary is only ever added to.
                        SharedStrings.Add(valueStringExcelSafe, SharedStrings.Count);
                    }
                    Writer.WriteElement(new CellValue(SharedStrings[valueStringExcelSafe].ToStr()));
                    break;

                case CellValues.Date:
                    // The DateTime is written as its ToString() text inside a numeric cell.
                    Writer.WriteStartElement(new Cell { DataType = CellValues.Number }, attributes);
                    Writer.WriteElement(new CellValue(ExcelSafety.AsExcelSafeString(value.ToString())));
                    break;

                case CellValues.Boolean:
                    attributes.Add(new OpenXmlAttribute("t", null, "b"));
                    Writer.WriteStartElement(new Cell(), attributes);
                    // Excel booleans are stored as 1 or 0. bool.ToString() gives "True" or
                    // "False".
                    Writer.WriteElement(new CellValue(value.ToString() == "True" ? "1" : "0"));
                    break;

                default:                                            // various Numberss
                    Writer.WriteStartElement(new Cell { DataType = GetCellValueType(value) }, attributes);
                    Writer.WriteElement(new CellValue(ExcelSafety.AsExcelSafeString(Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture))));
                    break;
            }
            Writer.WriteEndElement();


            // we want to check this before the whole thing gets loaded into excel (because once it is loaded it is too late to check for anything bad)
            if (!ExcelSafety.IsExcelSafeString(value.ToString()))
            {
                throw new ExcelSecurityException("Field may contain unsecure content.");
            }
        }

        /// <summary>
        /// This method returns a cell type based on the incoming value.
        /// </summary>
        /// <param name="value">The value of the column</param>
        /// <returns>A new column type</returns>
        private CellValues GetCellValueType(object value)
        {
            Type type = value.GetType();
            var valueType = type;
            // This branch is never taken, because GetType() on null has already thrown, and
            // WriteCell replaces null with an empty string anyway.
            if (value == null)
            {
                valueType = Nullable.GetUnderlyingType(type);
            }
            if (valueType.IsPrimitive)
            {
                if (valueType == typeof(char))
                {
                    return CellValues.SharedString;
                }

                if (valueType == typeof(bool))
                {
                    return CellValues.Boolean;
                }

                // Every other primitive, such as int, long or double, is a number. char is a
                // string, and bool is a Boolean.
                return CellValues.Number;
            }

            if (valueType == typeof(decimal))
            {
                return CellValues.Number;
            }

            if (valueType == typeof(DateTime))
            {
                return CellValues.Date;
            }

            // Strings and any other type are written as shared strings using their ToString()
            // text.
            return CellValues.SharedString;
        }

        #region SaveStyleSheet, SaveSharedStrings, GetLetterFromIndexNumber

        /// <summary>
        /// Wrtie out the stylesheet
        /// </summary>
        /// <param name="stylesheet"></param>
        private void SaveStyleSheet(IStyleSheet stylesheet)
        {
            WorkbookStylesPart stylesPart = WorkbookPart.AddNewPart<WorkbookStylesPart>();
            stylesPart.Stylesheet = stylesheet.GetStyleSheet();
            stylesPart.Stylesheet.Save();
        }

        /// <summary>
        /// Writes out shared strings created by cell writes.
        /// Called from EndWorkBook().
        /// </summary>
        private void SaveSharedStrings()
        {
            if (SharedStrings.Count > 0)
            {
                using (OpenXmlWriter writer = OpenXmlWriter.Create(WorkbookPart.AddNewPart<SharedStringTablePart>()))
                {
                    writer.WriteStartElement(new SharedStringTable());
                    // Written in insertion order, so each item's position matches the index stored
                    // in its cells.
                    foreach (KeyValuePair<string, int> kv in SharedStrings)
                    {
                        writer.WriteStartElement(new SharedStringItem());
                        writer.WriteElement(new Text(kv.Key));
                        writer.WriteEndElement();
                    }
                    writer.WriteEndElement();
                }
            }
        }

        /// <summary>
        /// This method returns the column letter for a given column index number.
        /// </summary>
        /// <param name="colIndex">The column index, starting at 1</param>
        /// <returns>The corresponding column letter, "A" -&gt; "Z", when out of A's... "AA" -&gt; "AZ", etc.</returns>
        private string GetLetterFromIndexNumber(int colIndex)
        {
            int iNumber = colIndex;
            string myColumnLetter = string.Empty;
            // This is bijective base 26. For example, 28 gives "AB": (28-1)%26=1 gives B,
            // (28-1)/26=1 gives A.
            while (iNumber > 0)
            {
                int cellPosition = (iNumber - 1) % 26;
                myColumnLetter = ((char)(65 + cellPosition)).ToString() + myColumnLetter;
                iNumber = (iNumber - cellPosition) / 26;
            }
            return myColumnLetter;
        }

        #endregion

        #region DataValidation

        /// <summary>
        /// This method checks to see if data validation is setup correctly.
        /// It determines if a combobox is too large to be read, and places it in a hidden column for doing validation on.
        /// </summary>
        /// <param name="myValidation">A data validation column to check.</param>
        /// <param name="validationCount">How many lists pre-exist, to avoid collisions</param>
        private void CheckDataValidationList(DataValidation myValidation, UInt32 validationCount)
        {
            // size  limit for an excell list is 255 characters
            if (myValidation.Formula1.Text.Length > 256)
            {
                // get list of combobox values from dataValidation Item
                List<string> listValues = myValidation.Formula1.Text.Trim(new Char[] { '\"' }).Split(',').ToList();
                // write out yelow hidden cells containg the data validation list on a row far diwn the page
                // should be far enough down that overlap is not a concern
                // needes jump of where the combobox would end, which is +1 to the last comboboxes row
                var secondaryDataValidationRowCount = (uint)(1000000 + validationCount);

                Row hr = new Row();
                hr.Hidden = true;
                hr.RowIndex = secondaryDataValidationRowCount;
                WriteHiddenRowHelper(hr, listValues);

                // For example, 30 values fill A to AD, giving the range "$A$1000000:$AD$1000000".
                string rangeCellIndex = GetLetterFromIndexNumber(listValues.Count);
                string rangeString = "$A$" + secondaryDataValidationRowCount + ":$" + rangeCellIndex + "$" + secondaryDataValidationRowCount;

                myValidation.Formula1 = new Formula1(rangeString);
            }
        }

        /// <summary>
        /// This method traverses the collection of data validations, and checks lists.
        /// </summary>
        /// <param name="myValidations">The complete list of data validations.</param>
        private void CheckDataValidations(DataValidations myValidations)
        {
            if (myValidations != null)
            {
                // Only list validations are counted, so each oversized list gets its own hidden
                // row.
                uint validationCount = 0;
                foreach (OpenXmlElement validation in myValidations)
                {
                    DataValidation myValidation = (DataValidation)validation;
                    if (myValidation.Type == DataValidationValues.List)
                    {
                        CheckDataValidationList(myValidation, validationCount);
                        validationCount++;
                    }
                }
            }
        }

        #endregion

        #region Dispose()
        bool _disposed;

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing"></param>
        protected void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // Verify that all of the objects that implement IDisposable  
                    // have been disposed. 
                    if (Document != null)
                    {
                        Document.Dispose();
                    }
                    
                    // If the writer was already closed by EndSheet, this disposes it a second
                    // time.
                    if (Writer != null)
                    {
                        Writer.Dispose();
                    }
                }

                // Indicate that the instance has been disposed.
                _disposed = true;
            }
        }
        #endregion
    }
}
