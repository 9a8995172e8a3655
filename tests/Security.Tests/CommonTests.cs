/*
 * Checks the shared migration library through four independent tests: a PDF summary report built
 * from the process-wide status log, a workbook writer that refuses formula-like cell text,
 * encryption of one element of the middle-ground XML, and the status log's handling of repeated
 * messages. Each file-writing test names its own temporary file with a new Guid, so runs do not
 * collide. The status test scopes its messages by a unique code.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using iTextSharp.text.pdf;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Xunit;

namespace Security.Tests
{
    /// <summary>
    /// The shared library (002): its PDF report and workbook writer, the middle-ground file's
    /// encryption and the status log the plug-ins write to. Status is process-wide, so tests that use it share one collection.
    /// </summary>
    [Collection("Status")]
    public class CommonTests
    {
        [Fact]
        public void SummaryReport_WritesAPdfThatReadsBack()
        {
            // The warning is logged first so the report has a message to print; the last assertion
            // looks for its text on the page.
            Status.Warn(StatusArea.Customers, "Customer name was cut", 9001, "C001");
            var file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".pdf");

            // The title is passed as a #key# token, and the assertion below expects the resource
            // text for MigrationSummaryReport_Title on the page, so the report resolves such
            // tokens itself.
            new SummaryReport(file, "#MigrationSummaryReport_Title#")
                .CreateReport("Acme.SAI", new PluginReportSummaryInfo("1", "Sage 50", "Sage 50", "Acme"));

            // Building the report must not add status messages numbered 9009 or 9013.
            Assert.DoesNotContain(Status.Messages, m => m.StatusNumber == 9009 || m.StatusNumber == 9013);
            var bytes = File.ReadAllBytes(file);
            // A PDF file begins with the ASCII bytes %PDF-, so the first five bytes show a PDF was
            // written before iTextSharp parses it.
            Assert.Equal("%PDF-", Encoding.ASCII.GetString(bytes, 0, 5));
            var reader = new PdfReader(bytes);
            Assert.Equal(1, reader.NumberOfPages);
            // The searches below match against page 1's content stream read as ASCII text.
            var page = Encoding.ASCII.GetString(reader.GetPageContent(1));
            Assert.Contains(ResourceUtil.GetString("MigrationSummaryReport_Title"), page);
            Assert.Contains("Customer name was cut", page);
        }

        [Fact]
        public void OpenXmlWorkBook_WritesASheetThatReadsBack_AndFlagsUnsafeCells()
        {
            var file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xlsx");
            ExcelSecurityExceptions unsafeRow;
            // The file is opened for reading only after the using block has disposed the book.
            using (var book = new OpenXmlWorkBook(file, new DefaultStyleSheet()))
            {
                book.StartWorkBook();
                book.StartSheet("Employees");
                book.WriteHeaderRow(new object[] { "Name", "Age", "Active" });
                book.WriteDataRow(new object[] { "Ann", 42, true });
                // The value begins with '=', so a spreadsheet would read it as a formula. The
                // writer must throw ExcelSecurityExceptions naming the field, and the sheet is
                // still ended and the book closed after the throw.
                unsafeRow = Assert.Throws<ExcelSecurityExceptions>(() => book.WriteDataRow(new object[] { "=cmd|' /C calc'!A0", 7, false }));
                book.EndSheet(null);
                book.EndWorkBook();
            }

            Assert.Equal("Name", unsafeRow.Exceptions.Single().FieldName);
            using (var document = SpreadsheetDocument.Open(file, false))
            {
                var workbook = document.WorkbookPart;
                Assert.Equal("Employees", workbook.Workbook.Descendants<Sheet>().Single().Name.Value);
                var strings = workbook.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().Select(s => s.InnerText).ToList();
                var rows = workbook.WorksheetParts.Single().Worksheet.Descendants<Row>().ToList();
                // There are three rows: the header, Ann's row and the flagged row, which the
                // writer still wrote.
                Assert.Equal(3, rows.Count);
                var ann = rows[1].Elements<Cell>().ToList();
                // Text cells hold an index into the shared string table, so the index is looked up
                // in the list built above.
                Assert.Equal("Ann", strings[int.Parse(ann[0].CellValue.Text)]);
                // The number 42 is stored as "42" and the boolean true as "1".
                Assert.Equal(new[] { "42", "1" }, ann.Skip(1).Select(c => c.CellValue.Text));
                // The unsafe value is kept, but as text that cannot run.
                Assert.Equal("[ =cmd|' /C calc'!A0]", strings[int.Parse(rows[2].Elements<Cell>().First().CellValue.Text)]);
            }
        }

        [Fact]
        public void EncryptXml_RoundTripsTheCompanyMigrationElement()
        {
            var doc = new XmlDocument();
            doc.LoadXml("<CompanyInfo><ExportSummary>20240101abc</ExportSummary><CompanyMigration><Customer Name=\"Ann &amp; Co\" /></CompanyMigration></CompanyInfo>");
            var encryption = new EncryptXml();
            var key = encryption.getHashSha256("abc");

            encryption.EncryptSingleElement(doc, "CompanyMigration", key);
            // Only the CompanyMigration element is encrypted, so the customer's name must no
            // longer appear in clear anywhere in the document.
            Assert.DoesNotContain("Ann", doc.OuterXml);
            encryption.Decrypt(doc, key, "rsaKey");

            // The escaped &amp; survives the round trip and reads back as a plain ampersand.
            Assert.Equal("Ann & Co", doc.SelectSingleNode("/CompanyInfo/CompanyMigration/Customer/@Name").Value);
        }

        [Fact]
        public void Status_DropsRepeatedMessagesButKeepsEveryText()
        {
            // A fresh Guid as the code keeps these messages apart from those that other tests add
            // to the shared log.
            var code = Guid.NewGuid().ToString();
            Status.Warn(StatusArea.Products, "Price was rounded", 9001, code);
            Status.Warn(StatusArea.Products, "Price was rounded", 9001, code);
            Status.AddMessage(StatusArea.Products, StatusMessageSeverity.Text, "line", code);
            Status.AddMessage(StatusArea.Products, StatusMessageSeverity.Text, "line", code);

            var mine = Status.Messages.Where(m => m.Code == code).ToList();
            Assert.Single(mine, m => m.Severity == StatusMessageSeverity.Warn);
            // The two identical warnings collapse to one. Its description is the status number, a
            // spaced hyphen and the text: 9001 - Price was rounded.
            Assert.Equal("9001 - Price was rounded", mine.Single(m => m.Severity == StatusMessageSeverity.Warn).Description);
            // Text-severity messages are not merged, so both identical lines are kept.
            Assert.Equal(2, mine.Count(m => m.Severity == StatusMessageSeverity.Text));
        }
    }
}
