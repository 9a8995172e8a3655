/*
 * Streams an xlsx workbook with the Open XML SDK: each sheet's rows are written straight through
 * an OpenXmlWriter, while repeated text is gathered into a shared-string table saved once at the
 * end. The expected order is StartWorkBook, then per sheet StartSheet, the row writers and
 * EndSheet, then EndWorkBook, then Dispose to close the package. Cells whose text fails the Excel
 * safety check are still written but raise an exception, which WriteDataRow gathers per row and
 * rethrows once the row is closed.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Color = DocumentFormat.OpenXml.Spreadsheet.Color;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport
{
    public class PELRERAOpenXmlWorkBook : IDisposable, IOpenXmlWriter
    {
        bool _disposed;

        SpreadsheetDocument Document { get; set; }

        WorkbookPart WorkbookPart { get; set; }

        Sheets WorkSheets { get; set; }

        OpenXmlWriter Writer { get; set; }

        /// <summary>
        /// Maps each distinct escaped string to its shared-string index, which is the count at
        /// insertion, so the first string gets 0.
        /// </summary>
        Dictionary<string, int> SharedStrings { get; set; }

        /// <summary>
        /// Next sheet id; starts at 1 and is post-incremented for each sheet.
        /// </summary>
        uint SheetCount { get; set; }

        public PELRERAOpenXmlWorkBook(string fileName, IStyleSheet stylesheet)
        {
            Document = SpreadsheetDocument.Create(fileName, SpreadsheetDocumentType.Workbook);
            WorkbookPart = Document.AddWorkbookPart();
            SharedStrings = new Dictionary<string, int>();
            SaveStyleSheet(stylesheet);

            SheetCount = 1;
        }

        /// <summary>
        /// Header texts of the current sheet, used to name the field behind a security exception.
        /// </summary>
        List<string> _headerFields;
        /// <summary>
        /// Row counter for cell references. It is reset at the start of each sheet.
        /// </summary>
        int _rowCount;

        public void StartWorkBook()
        {
            // Must run before StartSheet, which appends to WorkSheets.
            WorkbookPart.Workbook = new Workbook();
            WorkSheets = WorkbookPart.Workbook.AppendChild(new Sheets());
        }

        public void EndWorkBook()
        {
            SaveSharedStrings();
        }

        public void StartSheet(string sheetName)
        {
            var worksheetPart = WorkbookPart.AddNewPart<WorksheetPart>();
            var sheet = new Sheet
            {
                Id = WorkbookPart.GetIdOfPart(worksheetPart),
                SheetId = SheetCount++,
                Name = sheetName
            };

            WorkSheets.Append(sheet);
            // Reset so the first row written to this sheet gets row number 1 in its cell
            // references.
            _rowCount = 0;

            Writer = OpenXmlWriter.Create(worksheetPart);
            Writer.WriteStartElement(new Worksheet());
            Writer.WriteStartElement(new SheetData());
        }

        public void EndSheet(object dataValidations)
        {
            DataValidations xmlDataValidations = null;

            if (dataValidations != null)
            {
                // The object must be an Open XML DataValidations element, otherwise this cast
                // throws.
                xmlDataValidations = (DataValidations)dataValidations;
            }

            // Closes SheetData; the validations must follow it inside Worksheet before Worksheet
            // itself is closed.
            Writer.WriteEndElement();

            if (xmlDataValidations != null)
            {
                Writer.WriteElement(xmlDataValidations);
            }

            Writer.WriteEndElement();

            Writer.Close();
            Writer.Dispose();
        }

        public void WriteHeaderRow(IEnumerable<object> headers)
        {
            Writer.WriteStartElement(new Row());
            _rowCount++;
            _headerFields = new List<string>();

            // Column numbers start at 1 for the letters, so header 0 lands in column A.
            for (var ordinal = 0; ordinal < headers.ToList().Count; ordinal++)
            {
                var header = headers.ToList()[ordinal];
                WriteCell(header, ordinal + 1, isHeader: true);
                _headerFields.Add(header.ToString());
            }

            Writer.WriteEndElement();
        }

        public void WriteHiddenRow(IEnumerable<object> rowData)
        {
            var hiddenRow = new Row() { Hidden = true };
            Writer.WriteStartElement(hiddenRow);
            _rowCount++;

            var rowList = rowData.ToList();

            for (var ordinal = 0; ordinal < rowList.Count; ordinal++)
            {
                var columnValue = rowList[ordinal];
                WriteCell(columnValue, ordinal + 1, false);
            }

            Writer.WriteEndElement();
        }

        public void WriteDataRow(IEnumerable<object> rowData)
        {
            // Exceptions for the whole row are gathered so one bad field neither leaves the row
            // element open nor stops the later fields.
            var columnExceptions = new ExcelSecurityExceptions();
            Writer.WriteStartElement(new Row());
            _rowCount++;
            var headerOrdinal = 0;
            var rowList = rowData.ToList();

            for (var dataOrdinal = 0; dataOrdinal < rowList.Count; dataOrdinal++)
            {
                var columnValue = rowList[dataOrdinal];

                try
                {
                    WriteCell(columnValue, dataOrdinal + 1, false);
                }
                catch (ExcelSecurityException securityException)
                {
                    // headerOrdinal moves in step with dataOrdinal, so this is the header of the
                    // same column, or empty when the row length differs from the header count.
                    securityException.FieldName = HeaderFieldName(headerOrdinal, rowList.Count());
                    columnExceptions.AddException(securityException);
                }

                headerOrdinal++;
            }

            Writer.WriteEndElement();

            if (columnExceptions.Count() > 0)
            {
                // Thrown only after the row's end tag is written, so the XML stays well-formed;
                // OpenXmlSheetBuffer catches it and logs warnings.
                throw columnExceptions;
            }
        }

        public void WriteCell(object value, int columnNum, bool isHeader)
        {
            if (value == null)
            {
                value = string.Empty;
            }

            // The reference joins column letters and the current row, so column 3 of row 2 is C2;
            // headers use style 2 and other cells style 0 of the supplied stylesheet.
            var cell = new Cell
            {
                CellReference = ExcelColumnFromNumber(columnNum) + _rowCount.ToString(),
                StyleIndex = (isHeader) ? (uint)2 : (uint)0
            };

            var cellValues = GetCellValueType(value);

            switch (cellValues)
            {
                case CellValues.InlineString:
                    cell.DataType = CellValues.InlineString;
                    Writer.WriteStartElement(cell);
                    Writer.WriteElement(new InlineString(new Text(value.ToString().AsExcelSafeString())));
                    break;
                case CellValues.SharedString:
                    cell.DataType = CellValues.SharedString;
                    Writer.WriteStartElement(cell);
                    string escapedValue = value.ToString().AsExcelSafeString();

                    if (!SharedStrings.ContainsKey(escapedValue))
                    {
                        // Text reused across many cells is stored once; each cell holds only its
                        // index, written as text.
                        SharedStrings.Add(escapedValue, SharedStrings.Count);
                    }
                    Writer.WriteElement(new CellValue(SharedStrings[escapedValue].ToStr()));
                    break;
                case CellValues.Number:
                    cell.DataType = CellValues.Number;
                    Writer.WriteStartElement(cell);
                    Writer.WriteElement(new CellValue(Convert.ToString(value, CultureInfo.InvariantCulture).AsExcelSafeString()));
                    break;
                case CellValues.Date:
                    // No data type is set, so the cell stays numeric; the value is the OLE
                    // Automation date, for example 1 Jan 2000 becomes 36526.
                    cell.StyleIndex = 0x01; // style index for date
                    Writer.WriteStartElement(cell);
                    Writer.WriteElement(new CellValue(((DateTime)value).ToOADate().ToString(CultureInfo.InvariantCulture).AsExcelSafeString()));
                    break;
                case CellValues.Boolean:
                    cell.DataType = CellValues.Boolean;
                    Writer.WriteStartElement(cell);
                    // Compares the text form, so true becomes 1 and false becomes 0.
                    Writer.WriteElement(new CellValue(((value.ToString() == "True") ? "1" : "0")));
                    break;
                default:
                    cell.DataType = GetCellValueType(value);
                    Writer.WriteStartElement(cell);
                    Writer.WriteElement(new CellValue(value.ToString().AsExcelSafeString()));
                    break;
            }

            Writer.WriteEndElement();

            // The check runs after the cell is already written, so an unsafe value stays in the
            // sheet and the caller is only told about it.
            if (!value.ToString().IsExcelSafeString())
            {
                throw new ExcelSecurityException("Field may contain unsecure content.");
            }
        }

        void SaveStyleSheet(IStyleSheet stylesheet)
        {
            var part = WorkbookPart.AddNewPart<WorkbookStylesPart>();
            part.Stylesheet = stylesheet.GetStyleSheet();
            part.Stylesheet.Save();
        }

        string ExcelColumnFromNumber(int column)
        {
            string columnString = "";
            decimal columnNumber = column;

            while (columnNumber > 0)
            {
                // Bijective base 26: for 28, 27 % 26 = 1 gives B and leaves (28 - 2) / 26 = 1,
                // then 0 gives A and leaves 0, so 28 is AB, while 26 gives Z alone.
                decimal currentLetterNumber = (columnNumber - 1) % 26;
                char currentLetter = (char)(currentLetterNumber + 65);
                columnString = currentLetter + columnString;
                columnNumber = (columnNumber - (currentLetterNumber + 1)) / 26;
            }

            return columnString;
        }

        CellValues GetCellValueType(object value)
        {
            var type = value.GetType();
            type = value == null ? Nullable.GetUnderlyingType(type) : type;

            if (type.IsPrimitive)
            {
                // char, boolean or number
                if (type == typeof(char))
                {
                    // A single char is written as text rather than as its numeric code.
                    return CellValues.SharedString;
                }

                return type == typeof(bool) ? CellValues.Boolean : CellValues.Number;
            }

            // Decimal or DateTime
            if (type == typeof(decimal))
            {
                return CellValues.Number;
            }

            if (type == typeof(DateTime))
            {
                return CellValues.Date;
            }

            // Anything other than a primitive, decimal or DateTime, including strings and enums,
            // is written as a shared string via its text.
            return CellValues.SharedString;
        }

        string HeaderFieldName(int columnNumber, int expectedNumberOfColumns)
        {
            // We need to verify that columns match the headers in case something was wrong in the mapping that 
            // has resulted in less fields than headers
            if (columnNumber >= _headerFields.Count)
                return string.Empty;

            if (expectedNumberOfColumns != _headerFields.Count)
                return string.Empty;

            return _headerFields[columnNumber];
        }

        // Workbook-level method to write shared strings to file
        void SaveSharedStrings()
        {
            // No shared-string part is added when no cell used one.
            if (SharedStrings.Count <= 0)
            {
                return;
            }

            using (var sharedStringsWriter = OpenXmlWriter.Create(WorkbookPart.AddNewPart<SharedStringTablePart>()))
            {
                sharedStringsWriter.WriteStartElement(new SharedStringTable());

                // Items go out in the dictionary's enumeration order; cells refer to them by
                // position, so that order has to match the indices stored in SharedStrings.
                foreach (var str in SharedStrings)
                {
                    sharedStringsWriter.WriteStartElement(new SharedStringItem());
                    sharedStringsWriter.WriteElement(new Text(str.Key));
                    sharedStringsWriter.WriteEndElement();
                }
                sharedStringsWriter.WriteEndElement();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // Disposing the SpreadsheetDocument saves and closes the package, so the file
                    // is complete only after Dispose.
                    if (Document != null)
                    {
                        Document.Dispose();
                    }

                    if (Writer != null)
                    {
                        Writer.Dispose();
                    }
                }
            }

            _disposed = true;
        }
    }
}
