/*
 * Tests the Sage 50 Canada to payroll path at three levels: single employees run through the
 * employee converter, a whole middle-ground file converted into a workbook by the plug-ins
 * PluginManager attaches, and the payroll workbook writer under a French-Canadian culture. The
 * converter test copies a fixture XML named after the company into a fresh temp folder. It fills
 * the page contents the converter reads (welcome, company settings, output folder), runs
 * SetupImport before Import, and reads the workbook path back from the target plug-in.
 * PayrollSourceTests drives the payroll page set against the company database and shares
 * SourceFixture through the "Sage50CA source" collection.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.Migration.Convert.S50_CA_To_PELRERA_CA;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Xunit;

namespace Security.Tests
{
    /// <summary>
    /// The "Sage50CA:SBC Payroll" path: converter 008 and target 009 as found in Plugins/, the
    /// employee conversion rules, the workbook written from a middle-ground file and the branch for
    /// a company without employees.
    /// </summary>
    [Collection("Status")]
    public class PayrollTests
    {
        /// <summary>
        /// This is the folder of fixture files beside the test assembly; Employees.xml there feeds
        /// the converter test.
        /// </summary>
        private static readonly string Data = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Payroll");

        /// <summary>
        /// Wraps an empty target employee in the converter and casts the result back, so each test
        /// only sets the source fields it checks.
        /// </summary>
        private static PELRERACsvEmployee Convert(Employee source)
        {
            return (PELRERACsvEmployee)new S50ToPELRERACsvEmployee(new PELRERACsvEmployee()).Convert(source);
        }

        [Fact]
        public void Employee_OneWordName_IsTheFirstName_WithAnEmptyLastName()
        {
            // A name with no space gives the whole name as the first name and an empty string, not
            // null, as the last name.
            var target = Convert(new Employee { Name = "Cher" });

            Assert.Equal("Cher", target.FirstName);
            Assert.Equal("", target.LastName);
        }

        [Fact]
        public void Employee_StatusTimeProvinceAndPhone_FollowTheSourceCodes()
        {
            // Phone1 is empty, so the mobile phone falls back to Phone2, and the termination date
            // makes the status Terminated. The test expects employment status 2 to give Part-time
            // and province number 8 to give Ontario.
            var terminated = Convert(new Employee { Name = "A B", EmployeementStatus = 2, ProvNum = 8, Phone1 = "", Phone2 = "555-0102", TerminationDate = new DateTime(2021, 12, 31) });
            Assert.Equal(new[] { "Terminated", "Part-time", "Ontario", "555-0102" }, new[] { terminated.Status, terminated.EmploymentStatus, terminated.Location, terminated.MobilePhone });

            // With Phone1 set, it wins over Phone2. Inactive alone still gives Active, because no
            // termination date is set. Employment status 1 gives Full-time, and province number 13
            // gives no location (null).
            var inactive = Convert(new Employee { Name = "C D", EmployeementStatus = 1, ProvNum = 13, Phone1 = "555-0101", Phone2 = "555-0199", Inactive = true });
            Assert.Equal(new[] { "Active", "Full-time", null, "555-0101" }, new[] { inactive.Status, inactive.EmploymentStatus, inactive.Location, inactive.MobilePhone });
        }

        [Fact]
        public void Converter_WritesTheWorkbook_WithTheHiddenApiRow_TheHeaderRow_AndOneRowPerEmployee()
        {
            // The folder name is fixed, so the folder is deleted and recreated to drop any output
            // from an earlier run.
            var folder = Path.Combine(Path.GetTempPath(), "PayrollTests");
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
            // The copy is named after the company given in the settings content below.
            var xml = Path.Combine(folder, "Maple Co.xml");
            File.Copy(Path.Combine(Data, "Employees.xml"), xml);
            var plugins = new PluginManager();
            // Attach picks the source and target by name; plugins.Target and plugins.Converter are
            // read from it afterwards.
            plugins.Attach("Sage50CA", "SBC Payroll");
            var contents = new PageContentHandler();
            // The welcome content carries the target's short name, read from the attached plug-in
            // itself.
            contents.AddContent(new WelcomeModel { PageName = S50PageName.PAGE_WELCOME, TargetPluginShortName = plugins.Target.Properties.PluginShortName });
            contents.AddContent(new S50CACompanySettingsModel { PageName = S50PageName.PAGE_SETTING1, CompanyName = "Maple Co" });
            contents.AddContent(new OutputFolderModel { PageName = S50PageName.PAGE_OUTPUT_FOLDER, OutputFolder = folder });
            var progress = new UpdateProgress();
            // The progress object is given a bar and a label, as the wizard would, before it is
            // handed to Import.
            progress.PrepareControls(new ProgressBar(), new Label());

            // SetupImport runs before Import, and both must report success.
            Assert.True(plugins.Converter.SetupImport(contents));
            Assert.True(plugins.Converter.Import(progress, new CancellationTokenSource()));

            // The workbook path comes from the target plug-in's file names after the import; it is
            // not built here.
            var names = (OutputFileNames)((ImportPlugin)plugins.Target.AsImportPlugin()).FileNames;
            using (var document = SpreadsheetDocument.Open(names.WorkbookFile, false))
            {
                var workbook = document.WorkbookPart;
                var sheet = workbook.Workbook.Descendants<Sheet>().Single();
                var strings = workbook.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().Select(s => s.InnerText).ToList();
                var rows = ((WorksheetPart)workbook.GetPartById(sheet.Id)).Worksheet.Descendants<Row>().ToList();
                // Shared-string cells are resolved through the string table and other cells keep
                // their raw value text, so numbers and OADate serials come back as strings.
                Func<Row, string[]> text = row => row.Elements<Cell>().Select(c => c.DataType?.Value == CellValues.SharedString ? strings[int.Parse(c.CellValue.Text)] : c.CellValue.Text).ToArray();

                // The sheet name is checked exactly as the writer spells it.
                Assert.Equal("Empoyee", sheet.Name.Value);
                // There are four rows: the hidden row of field paths, the header row, and one row
                // for each of the two employees.
                Assert.Equal(4, rows.Count);
                Assert.True(rows[0].Hidden.Value);
                Assert.Equal(new[] { "Employee.FirstName", "Employee.LastName", "Employee.WorkEmail" }, text(rows[0]).Take(3));
                Assert.Equal(new[] { "First Name", "Last Name", "Work email" }, text(rows[1]).Take(3));

                var john = text(rows[2]);
                // Dates are compared as OADate serials, the way the writer stores them, and column
                // 3 is expected to be empty.
                Assert.Equal(new[] { "John", "Smith", "john.smith@example.com", "", new DateTime(2015, 3, 2).ToOADate().ToString(), "Full-time", "Clerk" }, john.Take(7));
                // Columns 10 to 12 hold the location, the birth date as an OADate serial, and the
                // gender.
                Assert.Equal(new[] { "Ontario", new DateTime(1980, 5, 17).ToOADate().ToString(), "Male" }, john.Skip(10).Take(3));
                Assert.Equal(new[] { "555-0101", "Canada", "Active", "" }, new[] { john[15], john[20], john[25], john[26] });

                var mary = text(rows[3]);
                // Mary's last name keeps both remaining words, "Ann Lee". The indexes here are not
                // in column order; column 26 holds her termination date, while John's is empty.
                Assert.Equal(new[] { "Mary", "Ann Lee", "", "Part-time", "British Columbia", "555-0202", "Terminated", new DateTime(2021, 12, 31).ToOADate().ToString() },
                    new[] { mary[0], mary[1], mary[6], mary[5], mary[10], mary[15], mary[25], mary[26] });
            }
            // The import removes the middle-ground file it consumed.
            Assert.False(File.Exists(xml));
        }

        [Fact]
        public void WorkBook_StartsEachSheetAtRowOne_AndWritesNumbersWithADot_InAFrenchCanadianCulture()
        {
            var file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xlsx");
            // The thread culture is saved and restored in finally, so fr-CA cannot leak into later
            // tests on this thread.
            var culture = Thread.CurrentThread.CurrentCulture;
            // fr-CA writes decimals with a comma, so this culture shows whether the writer formats
            // numbers independently of the current culture.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("fr-CA");
            try
            {
                using (var book = new PELRERAOpenXmlWorkBook(file, new DefaultStyleSheet()))
                {
                    book.StartWorkBook();
                    book.StartSheet("Employees");
                    book.WriteHeaderRow(new object[] { "Name" });
                    book.WriteDataRow(new object[] { "Ann" });
                    book.EndSheet(null);
                    // This is a second sheet after Employees; its cells must restart at row 1
                    // rather than continue the first sheet's count.
                    book.StartSheet("Pay");
                    book.WriteHeaderRow(new object[] { "Rate", "Paid" });
                    // A decimal and a noon date-time check number formatting and date conversion
                    // in one row.
                    book.WriteDataRow(new object[] { 12.5M, new DateTime(2021, 12, 31, 12, 0, 0) });
                    book.EndSheet(null);
                    book.EndWorkBook();
                }
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }

            using (var document = SpreadsheetDocument.Open(file, false))
            {
                var workbook = document.WorkbookPart;
                var pay = workbook.Workbook.Descendants<Sheet>().Single(s => s.Name.Value == "Pay");
                var cells = ((WorksheetPart)workbook.GetPartById(pay.Id)).Worksheet.Descendants<Cell>().ToList();
                // The header is in row 1 and the data in row 2, in columns A and B.
                Assert.Equal(new[] { "A1", "B1", "A2", "B2" }, cells.Select(c => c.CellReference.Value));
                // 12.5 keeps a dot. 31 December 2021 at noon becomes OADate 44561.5: 44561 days
                // after 30 December 1899, plus half a day.
                Assert.Equal(new[] { "12.5", "44561.5" }, cells.Skip(2).Select(c => c.CellValue.Text));
            }
            // The temporary workbook is removed after reading.
            File.Delete(file);
        }
    }

    /// <summary>
    /// The payroll page set's branch after the login page, on the database stand-in's companies.
    /// </summary>
    [Collection("Sage50CA source")]
    public class PayrollSourceTests
    {
        /// <summary>
        /// This is the shared SourceFixture instance of the collection.
        /// </summary>
        private readonly SourceFixture _fx;

        public PayrollSourceTests(SourceFixture fixture)
        {
            _fx = fixture;
        }

        /// <summary>Logs in on the login page of the payroll page set; gives the title of the page the wizard moves to.</summary>
        private string AfterLogin(string company, out WizardHandler wizard)
        {
            // Builds a wizard for the payroll target on the named company file; the discarded out
            // value is the plug-in manager.
            wizard = _fx.Wizard("SBC Payroll", Path.Combine(_fx.Companies, company + ".SAI"), out _);
            // A panel is given as the page container before a page is set, so the wizard has
            // somewhere to show pages.
            wizard.FillPageContainer(new Panel());
            wizard.SetWizardPage(S50PageName.PAGE_LOGIN);
            // Only the password is typed; the user name stays as the page has it.
            _fx.Page(wizard, S50PageName.PAGE_LOGIN).Controls.Find("txtPassword", true)[0].Text = SourceFixture.Password;
            // Next runs the page set's strategy, so PageTitle afterwards names the page the wizard
            // moved to.
            wizard.OnNextClick();
            return wizard.PageTitle;
        }

        [Fact]
        public void CompanyWithoutEmployees_GoesToTheNotSupportedPage_WhichSaysWhy()
        {
            WizardHandler wizard;
            // The shared log is cleared first, because it still holds messages from earlier tests.
            Status.ClearMessages();
            var title = AfterLogin("Sample Company", out wizard);
            // Sample Company has employees, so it goes on to the first settings page.
            Assert.Equal(_fx.Page(wizard, S50PageName.PAGE_SETTING1).PageTitle, title);

            title = AfterLogin("Cash Company", out wizard);
            var page = _fx.Page(wizard, S50PageName.PAGE_NOTSUPPORTED);
            // The payroll page set uses its own not-supported page type, whose message says the
            // company has no employees.
            Assert.IsType<S50CASBCPNotSupportedPage>(page);
            Assert.Equal(page.PageTitle, title);
            Assert.Contains("The company has no employees to migrate.", ((MessageToast)page.Controls.Find("mtErrorMsg", true)[0]).Message);
        }

        [Fact]
        public void EmployeeUntickedWithAClick_StaysUntickedAcrossBackAndNext_AndIsLeftOutOfTheWorkbook()
        {
            PluginManager plugins;
            var wizard = _fx.Wizard("SBC Payroll", _fx.SampleCompany, out plugins);
            _fx.Open(_fx.SampleCompany);
            _fx.Visit(wizard, S50PageName.PAGE_SETTING1);
            _fx.Visit(wizard, S50PageName.PAGE_PELRERA_EMPLOYEE);
            var page = _fx.Page(wizard, S50PageName.PAGE_PELRERA_EMPLOYEE);
            // The first column of this grid holds each employee's tick box.
            var grid = (DataGridView)page.Controls.Find("MappingGrid", true)[0];
            // A click on George Patel's box, in the order the grid raises its events for it.
            foreach (var raise in new[] { "OnCellClick", "OnCellContentClick" })
                typeof(DataGridView).GetMethod(raise, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(grid, new object[] { new DataGridViewCellEventArgs(0, 1) });
            // The events target cell (column 0, row 1). EditedFormattedValue shows the unticked
            // state even before the edit is committed.
            Assert.False((bool)grid.Rows[1].Cells[0].EditedFormattedValue);

            // Visiting again runs OnPageBegin a second time, and the untick must survive it.
            _fx.Visit(wizard, S50PageName.PAGE_PELRERA_EMPLOYEE);
            // Rows 1 and 3 are unticked: row 1 by the click above, row 3 as the page loaded it.
            Assert.Equal(new object[] { true, false, true, false }, grid.Rows.Cast<DataGridViewRow>().Select(r => r.Cells[0].Value));
            // Next must accept the selection.
            Assert.True(page.OnNextClick());
            var output = Path.Combine(Path.GetTempPath(), "payroll-untick-" + Guid.NewGuid().ToString("N"));
            _fx.Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).Controls.Find("txtOutputFolder", true)[0].Text = output;
            // The output folder page's content is stored by hand, since the wizard is never moved
            // to that page.
            wizard.Contents.AddContent(_fx.Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).GetContent());
            var progress = new UpdateProgress();
            progress.PrepareControls(new ProgressBar(), new Label());
            // The source export runs first, then the converter import over the same contents, in
            // the order the wizard runs them.
            Assert.True(plugins.Source.Export(wizard.Contents, progress, new CancellationTokenSource()));
            // The converter is given the wizard's contents before SetupImport reads them.
            plugins.Converter.Contents = wizard.Contents;
            Assert.True(plugins.Converter.SetupImport(plugins.Converter.Contents));
            Assert.True(plugins.Converter.Import(progress, new CancellationTokenSource()));

            using (var document = SpreadsheetDocument.Open(((OutputFileNames)plugins.Target.FileNames).WorkbookFile, false))
            {
                var strings = document.WorkbookPart.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().Select(s => s.InnerText).ToList();
                Assert.Contains("Fiona", strings);
                Assert.Contains("Hannah", strings);
                // The unticked employee is absent from the workbook's strings, while the ticked
                // ones are present.
                Assert.DoesNotContain("George", strings);
            }
            // The unique output folder is removed after reading.
            Directory.Delete(output, true);
        }
    }
}
