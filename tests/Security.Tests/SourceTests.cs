/*
 * Runs the Sage 50 Canada source plug-in against a local company database and drives its wizard
 * pages the way WizardHandler would. SourceFixture is created once for the "Sage50CA source"
 * collection. It finds the stubs folder and starts the database with its script unless the port
 * listed for Sample Company accepts a TCP connection. Its helpers build a wizard for a target with
 * a company selected, log on with a fresh scanner, begin a page and store its content, and run the
 * source export once per target, caching both the parsed XML and the raw bytes. SourceTests checks
 * the company list, login, page routing, settings figures, export contents, the options grid and
 * two exporter rules in isolation.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Xunit;
using Employee = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Employee;

namespace Security.Tests
{
    /// <summary>
    /// The "Sage50CA" source plug-in (004) against the database stand-in: starts it with
    /// stubs/db/start-db.sh unless its servers answer, and runs the plug-in's pages in the wizard
    /// as the converters' page sets join them.
    /// </summary>
    public class SourceFixture
    {
        /// <summary>
        /// This is the sysadmin password of the sample companies; PayrollSourceTests uses it as
        /// well.
        /// </summary>
        public const string Password = "Sample50";

        public SourceFixture()
        {
            var root = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            // Walks up from the test output folder until it reaches the folder that holds
            // stubs/db/start-db.sh, so the run location need not be known.
            while (!File.Exists(Path.Combine(root.FullName, "stubs", "db", "start-db.sh")))
                root = root.Parent;
            Companies = Path.Combine(root.FullName, "stubs", "db", "companies");

            // The script runs only when no server answers, so an already running database is
            // reused.
            if (!DatabaseIsUp())
            {
                // The script path is quoted so sh receives it as one argument even with spaces.
                // With UseShellExecute false the process is started directly and can be waited on.
                var start = Process.Start(new ProcessStartInfo("sh", "\"" + Path.Combine(root.FullName, "stubs", "db", "start-db.sh") + "\"") { UseShellExecute = false });
                start.WaitForExit();
                // A non-zero exit code fails the fixture, and with it every test in the
                // collection.
                Assert.Equal(0, start.ExitCode);
            }

            Plugins = new PluginManager();
            // BelviVan is the converter most tests here use.
            Plugins.Attach("Sage50CA", "BelviVan");
        }

        public string Companies { get; }

        public string SampleCompany => Path.Combine(Companies, "Sample Company.SAI");

        /// <summary>
        /// The plug-in manager with the Sage50CA plug-in attached to the BelviVan converter.
        /// </summary>
        public PluginManager Plugins { get; }

        public ISourcePlugin Source => Plugins.Source;

        /// <summary>
        /// The wizard after its welcome page, with the Sage50CA plug-in attached to the converter for
        /// the target and the converter's pages loaded: the company file is chosen on the company
        /// selection page and its content stored, as the wizard does on Next.
        /// </summary>
        public WizardHandler Wizard(string target, string company, out PluginManager plugins)
        {
            // Each call makes a new manager rather than using the fixture's Plugins, so each
            // wizard gets its own attached plug-ins.
            plugins = new PluginManager();
            plugins.Attach("Sage50CA", target);
            var wizard = new WizardHandler(plugins);
            // The page set is loaded before any page is fetched by key, and the converter's
            // culture is set after it.
            wizard.LoadPageSet();
            plugins.Converter.SetCulture();
            // The welcome content carries both short names, read from the attached plug-ins.
            wizard.Contents.AddContent(new WelcomeModel { PageName = S50PageName.PAGE_WELCOME, SourcePluginShortName = plugins.Source.Properties.PluginShortName, TargetPluginShortName = plugins.Target.Properties.PluginShortName });
            var selection = Page(wizard, S50PageName.PAGE_COMPANY_SELECTION);
            // The company path is typed into the browse box, and the page's content is then stored
            // as Next would store it.
            selection.Controls.Find("txtCompanyBrowse", true)[0].Text = company;
            wizard.Contents.AddContent(selection.GetContent());
            return wizard;
        }

        public MigrationPage Page(WizardHandler wizard, string key)
        {
            return (MigrationPage)wizard.GetPage(key);
        }

        /// <summary>
        /// Begins the page and stores its content, as the wizard does when it moves on from it.
        /// </summary>
        public void Visit(WizardHandler wizard, string key)
        {
            var page = Page(wizard, key);
            // OnPageBegin fills the page before GetContent reads it; the tests call Open first for
            // pages that read the company.
            page.OnPageBegin();
            wizard.Contents.AddContent(page.GetContent());
        }

        /// <summary>
        /// Opens the company as the login page does, with a fresh scanner.
        /// </summary>
        public void Open(string company)
        {
            // Discards the scanner instance, so records from an earlier opening or an altered
            // record are not reused.
            RecordsScanner.PurgeInstance();
            // The connection must open for sysadmin with the shared password.
            Assert.True(new DatabaseUtil().OpenConnectionAync(company, "sysadmin", Password));
        }

        /// <summary>
        /// Exports the sample company to the target as the wizard's migration strategy does, after
        /// the pages that come before it (address, settings, options, mappings, output folder), and
        /// reads the middle-ground file back; once per target. ExportedFile gives the file as written.
        /// </summary>
        public XmlDocument Exported(string target, params string[] pages)
        {
            XmlDocument exported;
            // Results are cached per target, so a later call with the same target returns the
            // first result and ignores its pages argument.
            if (_exported.TryGetValue(target, out exported))
                return exported;

            PluginManager plugins;
            var wizard = Wizard(target, SampleCompany, out plugins);
            Open(SampleCompany);
            // Each listed page is begun, its content stored and its Next run, which must succeed,
            // as a user clicking through would.
            foreach (var key in pages)
            {
                Visit(wizard, key);
                Assert.True(Page(wizard, key).OnNextClick());
            }
            // A unique output folder per export keeps repeated runs from reading each other's
            // file.
            var output = Path.Combine(Path.GetTempPath(), "sage50ca-export-" + Guid.NewGuid().ToString("N"));
            // The output folder is typed in and its content stored without visiting that page.
            Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).Controls.Find("txtOutputFolder", true)[0].Text = output;
            wizard.Contents.AddContent(Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).GetContent());
            var progress = new UpdateProgress();
            progress.PrepareControls(new ProgressBar(), new Label());

            Assert.True(plugins.Source.Export(wizard.Contents, progress, new CancellationTokenSource()));

            // The exported file is named after the company.
            var file = Path.Combine(output, "Sample Company.xml");
            Assert.True(File.Exists(file));
            // Both the parsed document and the bytes as written are kept, because ExportedFile
            // hands out the raw file.
            _exported[target] = new ExportXMLHelper().LoadContent(file);
            _exportedFiles[target] = File.ReadAllBytes(file);
            // The folder is removed once both copies are in memory.
            Directory.Delete(output, true);
            return _exported[target];
        }

        /// <summary>
        /// The middle-ground file of Exported byte for byte, as the wizard hands it to the converter.
        /// </summary>
        public byte[] ExportedFile(string target, params string[] pages)
        {
            // This call makes sure the export for the target has run and filled both caches.
            Exported(target, pages);
            return _exportedFiles[target];
        }

        /// <summary>
        /// Both caches are keyed by target name and live as long as the fixture.
        /// </summary>
        private readonly Dictionary<string, XmlDocument> _exported = new Dictionary<string, XmlDocument>();
        private readonly Dictionary<string, byte[]> _exportedFiles = new Dictionary<string, byte[]>();

        private static bool DatabaseIsUp()
        {
            // SIMPLY_DB_DIR overrides /tmp/simply-db as the directory that holds
            // connection-manager.conf.
            var dir = Environment.GetEnvironmentVariable("SIMPLY_DB_DIR");
            var conf = Path.Combine(string.IsNullOrEmpty(dir) ? "/tmp/simply-db" : dir, "connection-manager.conf");
            if (!File.Exists(conf))
                return false;
            // The line "Sample Company=" gives the port; if there is no such line, port is null.
            var port = File.ReadAllLines(conf).FirstOrDefault(l => l.StartsWith("Sample Company="));
            try
            {
                // The port is the text after the first '='. The client is disposed straight away,
                // since only a successful connect matters.
                using (var client = new TcpClient("127.0.0.1", int.Parse(port.Substring(port.IndexOf('=') + 1))))
                    return true;
            }
            catch (Exception)
            {
                // Any failure counts as not up: a missing line, an unparsable port or a refused
                // connection.
                return false;
            }
        }
    }

    /// <summary>
    /// Declares the collection; xUnit creates one SourceFixture for every test class in it and does
    /// not run those tests in parallel.
    /// </summary>
    [CollectionDefinition("Sage50CA source")]
    public class SourceCollection : ICollectionFixture<SourceFixture>
    {
    }

    [Collection("Sage50CA source")]
    public class SourceTests
    {
        /// <summary>
        /// These are the target names passed to Attach.
        /// </summary>
        private const string BelviVan = "BelviVan";
        private const string Payroll = "SBC Payroll";

        private readonly SourceFixture _fx;

        public SourceTests(SourceFixture fixture)
        {
            _fx = fixture;
        }

        [Fact]
        public void CompanyList_ListsTheCompanyFilesUnderTheDocumentsFolder()
        {
            // The list order is checked as well: Cash Company before Sample Company.
            var companies = _fx.Source.AsExportPlugin().GetCompanies().ToList();

            Assert.Equal(new[] { "Cash Company", "Sample Company" }, companies.Select(c => c.Name));
            // Only the file names are compared, because the full paths depend on where the
            // companies lie.
            Assert.Equal(Path.GetFileName(_fx.SampleCompany), Path.GetFileName(companies[1].Path));
        }

        [Fact]
        public void Login_AdmitsSysadmin_RefusesAWrongPasswordAndAUserWithoutFullAccess()
        {
            var wizard = _fx.Wizard(BelviVan, _fx.SampleCompany, out _);
            var page = _fx.Page(wizard, S50PageName.PAGE_LOGIN);
            var toast = (MessageToast)page.Controls.Find("messageToast", true)[0];
            var user = page.Controls.Find("txtUserName", true)[0];
            var password = page.Controls.Find("txtPassword", true)[0];
            // OnPageBegin fills the user box with sysadmin.
            page.OnPageBegin();
            Assert.Equal("sysadmin", user.Text);

            password.Text = "wrong";
            Assert.False(page.OnNextClick());
            Assert.True(toast.Visible);
            // The toast shows the message key in its #...# form.
            Assert.Equal("#Message_FailedToConnectDatabase#", toast.Message);

            user.Text = "clerk";
            password.Text = "Clerk50";
            Assert.False(page.OnNextClick());
            // A user without full access is refused with a different message from a wrong
            // password.
            Assert.Equal("#Message_UserNotFullRights#", toast.Message);

            user.Text = "sysadmin";
            password.Text = SourceFixture.Password;
            Assert.True(page.OnNextClick());
            Assert.False(toast.Visible);
            // A successful login leaves the shared connection open for later pages.
            Assert.True(ConnectionManager.Instance.IsConnectionOpen);
        }

        /// <summary>
        /// The "Sage Accounting" page set's strategy after login: the sample company goes on to its
        /// settings; the cash company (cash basis, USD) goes to the not-supported page, which says why.
        /// </summary>
        [Fact]
        public void LoginNext_OnACashBasisUsdCompany_GoesToTheNotSupportedPage()
        {
            // Builds a wizard for the company, shows its login page, types the password and
            // presses Next, so the returned wizard's PageTitle names the page it moved to.
            Func<string, WizardHandler> afterLogin = company =>
            {
                var wizard = _fx.Wizard(BelviVan, Path.Combine(_fx.Companies, company + ".SAI"), out _);
                wizard.FillPageContainer(new Panel());
                wizard.SetWizardPage(S50PageName.PAGE_LOGIN);
                _fx.Page(wizard, S50PageName.PAGE_LOGIN).Controls.Find("txtPassword", true)[0].Text = SourceFixture.Password;
                wizard.OnNextClick();
                return wizard;
            };
            // The shared log is cleared before routing, because it holds messages from earlier
            // tests.
            Status.ClearMessages();
            var sample = afterLogin("Sample Company");
            Assert.Equal(_fx.Page(sample, S50PageName.PAGE_SETTING1).PageTitle, sample.PageTitle);

            var cash = afterLogin("Cash Company");
            var page = _fx.Page(cash, S50PageName.PAGE_NOTSUPPORTED);
            Assert.Equal(page.PageTitle, cash.PageTitle);
            // The not-supported page's message must include the resource text that explains why.
            Assert.Contains(ResourceUtil.GetString("CompanyNotSupportedPage_ErrorMsg"), ((MessageToast)page.Controls.Find("mtErrorMsg", true)[0]).Message);
        }

        [Fact]
        public void Settings_ShowTheCompanyDatesAndItsActiveAndAllRecordCounts()
        {
            var wizard = _fx.Wizard(BelviVan, _fx.SampleCompany, out _);
            _fx.Open(_fx.SampleCompany);
            _fx.Visit(wizard, S50PageName.PAGE_SETTING1);
            var page = _fx.Page(wizard, S50PageName.PAGE_SETTING2);

            // SETTING2 is begun after SETTING1's content has been stored.
            page.OnPageBegin();

            Func<string, string> label = name => page.Controls.Find(name, true)[0].Text;
            Assert.StartsWith("CAD", label("lblBaseCurrValue"));
            // The quoted slashes are literal, so the date reads 01/01/2024 whatever the culture's
            // date separator.
            Assert.Equal(new DateTime(2024, 1, 1).ToString("MM'/'dd'/'yyyy"), label("lblFinancialYrStDtValue"));
            // Each count reads active / all, so 2 of 3 customers are active.
            Assert.Equal("2 / 3", label("lblCustomersValue"));
            Assert.Equal("3 / 4", label("lblSuppliersValue"));
            Assert.Equal("24 / 25", label("lblAccountsValue"));
            Assert.Equal("3 / 4", label("lblInventoryValue"));
            Assert.Equal("3 / 4", label("lblEmployeesValue"));
        }

        [Fact]
        public void Export_WritesEachEntityKindOfTheSampleCompany()
        {
            // The pages are listed in the order the wizard visits them before the output folder.
            var exported = _fx.Exported(BelviVan, S50PageName.PAGE_SETTING1, S50PageName.PAGE_SETTING2, S50PageName.PAGE_OPTION,
                S50PageName.PAGE_MAPPING_TAX, S50PageName.PAGE_MAPPING_ACT_CATEGORY, S50PageName.PAGE_MAPPING_CONTROL_ACT, S50PageName.PAGE_MAPPING_DEFAULT_ACT);
            // Counts the nodes at a path below the CompanyMigration root.
            Func<string, int> count = path => exported.SelectNodes("/CompanyMigration/" + path).Count;

            Assert.Equal("Sample Company", exported.SelectSingleNode("/CompanyMigration/CompanyDetails/Company/@Name").Value);
            // The 24 expected counts pair in order with the 24 paths. The 25 accounts, 4 inventory
            // items, 3 customers and 4 vendors equal the all-record figures on the settings page,
            // so the default options export inactive records too.
            Assert.Equal(new[] { 2, 3, 25, 19, 3, 4, 3, 4, 1, 1, 3, 2, 1, 1, 1, 1, 1, 1, 2, 1, 2, 1, 2, 2 }, new[]
            {
                "Globals/TaxAuthority", "PriceLists/PriceList", "GLAccounts/NominalAccount", "Journals/Journal", "TaxRates/TaxRate",
                "InventoryDetails/Inventory", "ContactDetails/CustomerContact", "ContactDetails/VendorContact",
                "SalesOrderPrepayments/SalesOrderPrepayment", "PurchaseOrderPrepayments/PurchaseOrderPrepayment", "SalesInvoices/SalesInvoice",
                "PurchaseInvoices/PurchaseInvoice", "SalesCreditNotes/SalesCreditNote", "SalesDebitNotes/SalesDebitNote",
                "PurchaseCreditNotes/PurchaseCreditNote", "PurchaseDebitNotes/PurchaseDebitNote", "SalesDeliveryOrders/SalesDeliveryOrder",
                "PurchaseGoodsReceivedNotes/PurchaseGoodsReceivedNote", "SalesReceipts/SalesReceipt", "PurchasePayments/PurchasePayment",
                "Remittances/Remittance", "OtherPayments/OtherPayment", "Projects/Project", "TaxProfiles/TaxProfile"
            }.Select(count));
        }

        [Fact]
        public void Export_ToThePayrollTarget_WritesOnlyTheSelectedEmployees()
        {
            // This export is cached apart from the BelviVan one because its key is a different
            // target.
            var exported = _fx.Exported(Payroll, S50PageName.PAGE_SETTING1, S50PageName.PAGE_PELRERA_EMPLOYEE);

            // The export holds three named employees, in this order.
            Assert.Equal(new[] { "Fiona Gallagher", "George Patel", "Hannah Lee" }, exported.SelectNodes("/CompanyMigration/Employees/Employee").Cast<XmlElement>().Select(e => e.GetAttribute("Name")));
            // The payroll export writes no general ledger section.
            Assert.Null(exported.SelectSingleNode("/CompanyMigration/GLAccounts"));
        }

        [Fact]
        public void OptionsDropDown_LeftWithoutAPick_KeepsItsAnswer()
        {
            var wizard = _fx.Wizard(BelviVan, _fx.SampleCompany, out _);
            _fx.Open(_fx.SampleCompany);
            _fx.Visit(wizard, S50PageName.PAGE_SETTING1);
            _fx.Visit(wizard, S50PageName.PAGE_OPTION);
            var grid = (DataGridView)_fx.Page(wizard, S50PageName.PAGE_OPTION).Controls.Find("MappingGrid", true)[0];
            // The page is placed on a shown form, so the grid is live when CurrentCell moves
            // between cells.
            using (var form = new Form())
            {
                form.Controls.Add(_fx.Page(wizard, S50PageName.PAGE_OPTION));
                form.Show();
                var inventory = grid.Rows.Cast<DataGridViewRow>().Single(r => (string)r.Tag == "Inventory").Cells["options"];
                // Entering the inventory options cell and leaving it for row 0 without a pick must
                // keep the cell's answer.
                grid.CurrentCell = inventory;
                grid.CurrentCell = grid.Rows[0].Cells["options"];

                Assert.Equal("Include all records", inventory.FormattedValue);
            }
        }

        [Fact]
        public void OptionsAnswer_PickedInTheGrid_ReachesTheExport()
        {
            PluginManager plugins;
            var wizard = _fx.Wizard(BelviVan, _fx.SampleCompany, out plugins);
            _fx.Open(_fx.SampleCompany);
            foreach (var key in new[] { S50PageName.PAGE_SETTING1, S50PageName.PAGE_SETTING2, S50PageName.PAGE_OPTION, S50PageName.PAGE_MAPPING_TAX,
                S50PageName.PAGE_MAPPING_ACT_CATEGORY, S50PageName.PAGE_MAPPING_CONTROL_ACT, S50PageName.PAGE_MAPPING_DEFAULT_ACT })
            {
                _fx.Visit(wizard, key);
                // Mono's drop-down cell holds a pick as the answer's text.
                if (key == S50PageName.PAGE_OPTION)
                    ((DataGridView)_fx.Page(wizard, key).Controls.Find("MappingGrid", true)[0]).Rows.Cast<DataGridViewRow>()
                        .Single(r => (string)r.Tag == "Customer").Cells["options"].Value = "Leave out inactive records";
                // Every page's Next must succeed, including the options page after the change.
                Assert.True(_fx.Page(wizard, key).OnNextClick());
            }
            var output = Path.Combine(Path.GetTempPath(), "sage50ca-options-" + Guid.NewGuid().ToString("N"));
            _fx.Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).Controls.Find("txtOutputFolder", true)[0].Text = output;
            wizard.Contents.AddContent(_fx.Page(wizard, S50PageName.PAGE_OUTPUT_FOLDER).GetContent());
            var progress = new UpdateProgress();
            progress.PrepareControls(new ProgressBar(), new Label());

            Assert.True(plugins.Source.Export(wizard.Contents, progress, new CancellationTokenSource()));

            var customers = new ExportXMLHelper().LoadContent(Path.Combine(output, "Sample Company.xml")).SelectNodes("/CompanyMigration/ContactDetails/CustomerContact");
            Directory.Delete(output, true);
            // Only two customers come back, against three in the default export, so the inactive
            // one was left out. Each name is read from an attribute or, failing that, a child
            // element.
            Assert.Equal(new[] { "Maple Leaf Traders", "Northern Lights Inc." }, customers.Cast<XmlElement>().Select(e => e.Attributes["BusinessName"]?.Value ?? e["BusinessName"]?.InnerText));
        }

        /// <summary>
        /// A company record with no country: the address page still loads and lets the user go on.
        /// </summary>
        [Fact]
        public void AddressPage_ForACompanyWithNoCountry_LoadsAndGoesOn()
        {
            var wizard = _fx.Wizard(BelviVan, _fx.SampleCompany, out _);
            _fx.Open(_fx.SampleCompany);
            S50CompanyRecord company = null;
            // ScanCompany hands back the scanner's company record in the ref, and the country is
            // cleared on that record.
            RecordsScanner.Instance.ScanCompany(ref company);
            company.Country = null;
            try
            {
                _fx.Visit(wizard, S50PageName.PAGE_SETTING1);

                Assert.True(_fx.Page(wizard, S50PageName.PAGE_SETTING1).OnNextClick());
            }
            finally
            {
                // The scanner is purged in finally, so the altered record cannot reach later tests
                // even if an assertion fails.
                RecordsScanner.PurgeInstance();
            }
        }

        [Fact]
        public void EmployeeMapping_WithoutADateOfBirth_MapsTheEmployee()
        {
            var employee = new Employee();

            // No DateOfBirth is set, so mapping must cope with the default value of that field.
            employee.MapRecord(new S50Employee { Id = 5, EmployeeName = "Jana Novak", HiringDate = new DateTime(2020, 3, 2) });

            Assert.Equal("Jana Novak", employee.Name);
        }

        /// <summary>
        /// A cancelling discount of 30 against earlier discounts of -20 and -5 of the same
        /// transaction: those two are netted out and the receipt keeps the remaining discount of 5.
        /// </summary>
        [Fact]
        public void ReceiptExport_APartlyOffsetCancellingDiscount_KeepsWhatRemainsOfIt()
        {
            // Builds a discount line for transaction 1 on cheque 1, with line as the detail id.
            Func<int, decimal, S50ReceiptPaymentLineItemBase> discount = (line, amount) => new S50ReceiptPaymentLineItemBase
                { TransId = 1, TransDtId = line, ChqId = 1, Amount = amount, DetailTranType = (int)S50CustomerTranType.DISCOUNT, RecordType = "S50RECEIPT" };

            // Lines -20 and -5 are the earlier discounts and 30 cancels them: 30 - 20 - 5 = 5
            // remains on the single receipt.
            var receipt = new ReceiptExport(discount(1, -20m), discount(2, -5m), discount(3, 30m)).Receipts().Single();

            Assert.Equal(5m, receipt.LineItems.Sum(l => l.Amount));
        }

        /// <summary>
        /// The shared receipt export over one receipt and the given lines, handing back the
        /// receipts it would write.
        /// </summary>
        private class ReceiptExport : ExportReceiptPaymentBase
        {
            private readonly S50ReceiptPaymentLineItemBase[] _lines;
            /// <summary>
            /// This stays null until ExportEntities calls MapEntities.
            /// </summary>
            private List<S50ReceiptPaymentBase> _mapped;

            /// <summary>
            /// Both base arguments are null; the test drives the export only through the overrides
            /// below.
            /// </summary>
            public ReceiptExport(params S50ReceiptPaymentLineItemBase[] lines) : base(null, null)
            {
                _lines = lines;
            }

            public override string SectionName => "SalesReceipts";

            public override StatusArea StatusArea => StatusArea.Export;

            /// <summary>
            /// There is one receipt with ChqId 1, matching every line built above, so all lines
            /// belong to it.
            /// </summary>
            protected override IEnumerable<S50ReceiptPaymentBase> ReceiptPayments => new[] { new S50SalesReceipt { ChqId = 1 } };

            protected override IEnumerable<S50ReceiptPaymentLineItemBase> ReceiptPaymentLineItems => _lines;

            public List<S50ReceiptPaymentBase> Receipts()
            {
                // ExportEntities hands the receipts it built to MapEntities, which captures them.
                ExportEntities();
                return _mapped;
            }

            protected override int MapEntities(IEnumerable<S50ReceiptPaymentBase> receipts)
            {
                // Keeps the receipts instead of writing them, and reports their count.
                _mapped = receipts.ToList();
                return _mapped.Count;
            }
        }
    }
}
