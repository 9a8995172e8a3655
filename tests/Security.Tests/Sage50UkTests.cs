/*
 * Imports one prepared middle-ground file into a company through the Sage50Uk target plug-in and
 * reads the result back through fresh SDO workspaces. The import runs once, in the ImportedCompany
 * class fixture. That fixture edits a copy of the fixture XML, adding an attachment folder and a
 * second delivery address, sets the data root, then calls SetupImport and Import and keeps the
 * error and invoice messages. Each test checks one outcome of that single company: records per
 * object kind, posted header and split files, bytes in ESUBMSSN.DTA, copied attachments, the trial
 * balance and the plug-in's data providers.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using FenveTec;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport.Importers;
using Xunit;

namespace Security.Tests
{
    /// <summary>
    /// The Sage50Uk target plug-in (007) importing a middle-ground file into a company of the
    /// data-objects stand-in (stubs/FenveTec), and its providers.
    /// </summary>
    [Collection("Status")]
    public class Sage50UkTests : IClassFixture<Sage50UkTests.ImportedCompany>
    {
        /// <summary>
        /// One import of Data/Sage50Uk/Sage50UkOneOfEach.xml, with an attachment element added that
        /// names a folder of files and a second delivery address of the customer, by the plug-in the
        /// plug-in manager finds in Plugins/, as the wizard drives a target plug-in.
        /// </summary>
        public class ImportedCompany
        {
            public ImportedCompany()
            {
                // The temp root is fixed and cleared, so files from an earlier run cannot satisfy
                // the existence checks.
                var root = Path.Combine(Path.GetTempPath(), "Sage50UkTests");
                if (Directory.Exists(root)) Directory.Delete(root, true);
                // CreateDirectory returns the 2024 folder, so Parent is Source/C1. attachments is
                // therefore the folder holding terms.txt and the 2024 subfolder.
                var attachments = Directory.CreateDirectory(Path.Combine(root, "Source", "C1", "2024")).Parent.FullName;
                File.WriteAllText(Path.Combine(attachments, "terms.txt"), "Terms");
                File.WriteAllText(Path.Combine(attachments, "2024", "receipt.txt"), "Receipt");
                // The data root is a static setting and is assigned before the plug-in is set up.
                SageMigration.SageDataRootPath = root;

                var file = Path.Combine(root, "Sage50UkOneOfEach.xml");
                var document = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Sage50Uk", "Sage50UkOneOfEach.xml"));
                // The Attachment element ties the folder to customer C1; the attachment test
                // expects the files under Attachments/Customer/C1.
                document.Root.Element("CompanyMigration").Add(new XElement("Attachment", new XAttribute("Path", attachments), new XAttribute("SageCode", "C1"), new XAttribute("Type", "Customer")));
                // A second delivery address for C1 is inserted right after the first; the default
                // test expects only the first to become the default.
                document.Root.Element("CompanyMigration").Element("SalesDeliveryAddress").AddAfterSelf(new XElement("SalesDeliveryAddress", new XAttribute("Id", "2"), new XElement("AccountRef", "C1"), new XElement("Reference", "C1-B"), new XElement("AddressType", "2")));
                document.Save(file);

                // Single throws unless exactly one plug-in found has the Sage50Uk identifier.
                var target = new PluginManager().AvailablePlugins<ITargetPlugin>().Single(p => p.Properties.PluginIdentifier == "Sage50Uk");
                Plugin = target.AsImportPlugin();
                target.SetupImport("Test Company");
                // TargetFolder is read only after SetupImport has run.
                DataFolder = SDO.TargetFolder;
                // The log is cleared just before Import, so Problems holds only this import's
                // messages.
                Status.ClearMessages();
                Imported = Plugin.Import(file, DataFolder);
                // Any error, or any message at all in the invoices area, counts as a problem.
                Problems = Status.Messages.Where(m => m.Severity == StatusMessageSeverity.Error || m.Area == StatusArea.Invoices).Select(m => m.Description).ToList();
            }

            public bool Imported { get; }
            public List<string> Problems { get; }
            public IImportPlugin Plugin { get; }
            public string DataFolder { get; }

            /// <summary>
            /// A field of record n of an object kind, read back through a new workspace.
            /// </summary>
            public object Field(string kind, int n, string name)
            {
                // Each call opens a new workspace, so values are read as stored in the data
                // folder.
                var data = Open(kind);
                if (data is ISDOFile file)
                {
                    // File-style objects are read directly by record number n.
                    file.Read(n);
                }
                else
                {
                    var records = (ISDORecord)data;
                    records.MoveFirst();
                    // Record sets are walked from the first record, so n is 1-based: n = 3 means
                    // MoveFirst and then two MoveNext calls.
                    for (var i = 1; i < n; i++) records.MoveNext();
                }
                return ((SDOObject)data).Fields.Item(name).Value;
            }

            public int Count(string kind)
            {
                var data = Open(kind);
                // Counts come from the same two kinds of object that Field reads.
                return data is ISDOFile file ? file.Count() : ((ISDORecord)data).Count;
            }

            /// <summary>
            /// A field of the first posting header or split the engine was handed, as it keeps them.
            /// </summary>
            public string Posted(string kind, string name)
            {
                // Loads kind.xml from the data folder, takes its first Record element, and returns
                // the text of the one F element whose n attribute equals name. Single throws if
                // there is none or more than one.
                return XDocument.Load(Path.Combine(DataFolder, kind + ".xml")).Root.Element("Record").Elements("F").Single(f => (string)f.Attribute("n") == name).Value;
            }

            private object Open(string kind)
            {
                var workSpace = new SDOEngine().Workspaces.Add("Tests");
                workSpace.Connect(DataFolder);
                return workSpace.CreateObject(kind);
            }
        }

        private readonly ImportedCompany _company;

        public Sage50UkTests(ImportedCompany company)
        {
            _company = company;
        }

        [Fact]
        public void EachElementGoesThroughTheMapToItsImporterIntoTheCompany()
        {
            Assert.True(_company.Imported);
            Assert.Empty(_company.Problems);
            Assert.Equal("Test Company", _company.Field("SetupData", 1, "NAME"));
            Assert.Equal("GBP", _company.Field("CurrencyData", 2, "CODE"));
            Assert.Equal(20d, _company.Field("ControlData", 1, "T1_RATE"));
            Assert.Equal(1, _company.Field("ControlData", 1, "DEBTORS_NO"));
            Assert.Equal(4, _company.Count("NominalRecord"));
            // Category record 401 is read by number, not by position.
            Assert.Equal("Sales", _company.Field("Category", 401, "NAME"));
            Assert.Equal("00000001", _company.Field("DepartmentData", 1, "DEPT_REF"));
            Assert.Equal("1200", _company.Field("BankRecord", 1, "ACCOUNT_REF"));
            Assert.Equal("C1", _company.Field("SalesRecord", 1, "ACCOUNT_REF"));
            // The memo file for C1 sits in a MEMO folder beside the data folder.
            Assert.True(File.Exists(Path.Combine(_company.DataFolder, "..", "MEMO", "C1.SLM")));
            Assert.Equal("C1-A", _company.Field("SalesDeliveryRecord", 1, "REFERENCE"));
            Assert.Equal("S1", _company.Field("PurchaseRecord", 1, "ACCOUNT_REF"));
            Assert.Equal("S1-A", _company.Field("PurchaseDeliveryRecord", 1, "REFERENCE"));
            Assert.Equal("Tools", _company.Field("StockCategory", 2, "NAME"));
            Assert.Equal("P1", _company.Field("StockRecord", 1, "STOCK_CODE"));
            Assert.Equal(4d, _company.Field("StockTran", 1, "QUANTITY"));
            Assert.Equal("PTRADE   P1", _company.Field("PriceRecord", 1, "REFERENCE"));
            // The first posted header and split are checked through their name/value F elements.
            Assert.Equal(new[] { "C1", "1", "Invoice" }, new[] { "ACCOUNT_REF", "TYPE", "DETAILS" }.Select(n => _company.Posted("HeaderData", n)));
            Assert.Equal(new[] { "4000", "100", "20", "1" }, new[] { "NOMINAL_CODE", "NET_AMOUNT", "TAX_AMOUNT", "TAX_CODE" }.Select(n => _company.Posted("SplitData", n)));
            var submission = File.ReadAllBytes(Path.Combine(_company.DataFolder, "ESUBMSSN.DTA"));
            // These are fixed byte offsets in ESUBMSSN.DTA: 5 ASCII bytes at 0x01F0, and 5 code
            // page 1252 bytes at 0x0221 whose last byte is a space.
            Assert.Equal("user1", Encoding.ASCII.GetString(submission, 0x01F0, 5));
            Assert.Equal("José ", Encoding.GetEncoding(1252).GetString(submission, 0x0221, 5));
        }

        [Fact]
        public void PatchingAMissingFileFails()
        {
            // ThrowsAny accepts IOException or any subclass of it.
            Assert.ThrowsAny<IOException>(() => SDO.BinaryPatchFile("MISSING.DTA", 0, (byte)1));
        }

        [Fact]
        public void OnlyTheFirstDeliveryAddressOfACustomerWithoutADefaultBecomesItsDefault()
        {
            // The original, first address gets DEFAULT_REF 1, and the added address 2 gets 0.
            Assert.Equal(new[] { 1, 0 }, new[] { 1, 2 }.Select(n => (int)_company.Field("SalesDeliveryRecord", n, "DEFAULT_REF")));
        }

        [Fact]
        public void AttachmentFilesAreCopiedWithTheirSubfoldersUnderTheCompanysAttachmentsFolder()
        {
            // The path goes up from the data folder to the folder that holds Attachments.
            var folder = Path.Combine(_company.DataFolder, "..", "Attachments", "Customer", "C1");
            Assert.Equal("Terms", File.ReadAllText(Path.Combine(folder, "terms.txt")));
            // The 2024 subfolder is kept below C1.
            Assert.Equal("Receipt", File.ReadAllText(Path.Combine(folder, "2024", "receipt.txt")));
        }

        [Fact]
        public void TrialBalanceIsReadFromTheImportedCompany()
        {
            // The connection to the imported data folder is made before the trial balance is read.
            Sage50Companies.ConnectToSageCompany(_company.DataFolder, Sage50Companies.DEFAULTUSER, Sage50Companies.DEFAULTPASSWORD);
            var trialBalance = new TrialBalanceValueList();
            new ReadTrialBalance().Read(trialBalance);

            // Balances keep their sign: 1100 and 2202 are positive, 2200 and 4000 negative.
            Assert.Equal(new[] { 120m, -20m, 7m, -100m }, new[] { "1100", "2200", "2202", "4000" }.Select(r => trialBalance.GetValue(r).Value));
            // Only 2200 carries the VAT grouping tag; the others have an empty string, not null.
            Assert.Equal(new[] { "", "VAT", "", "" }, new[] { "1100", "2200", "2202", "4000" }.Select(r => trialBalance.GetValue(r).GroupingTag));
        }

        [Fact]
        public void ProvidersListControlAccountsDepartmentsNominalAccountsAndTaxCodes()
        {
            var plugin = _company.Plugin;

            var controlAccounts = plugin.GetDataProvider(MapperType.ControlAccounts);
            // Entity key "0" is the debtors control account, with ControlType 2, among 19 entries.
            var debtors = (IIndexItem)controlAccounts.GetEntity("0").Record;
            Assert.Equal(19, controlAccounts.Count);
            Assert.Equal("2", debtors.TagValue("ControlType"));

            Assert.Equal("5", ((IIndexItem)plugin.GetDataProvider(MapperType.Departments).GetEntity("10005").Record).Description);
            // The nominal codes provider is empty for this company.
            Assert.Equal(0, plugin.GetDataProvider(MapperType.NominalCodes).Count);
            // Rates come back as text with one decimal place, 20.0 for the UK and 23.0 for
            // Ireland.
            Assert.Equal("20.0", ((IIndexItem)plugin.GetDataProvider(MapperType.TaxRatesForUk).GetEntity("1").Record).TagValue("Rate"));
            Assert.Equal("23.0", ((IIndexItem)plugin.GetDataProvider(MapperType.TaxRatesForIreland).GetEntity("1").Record).TagValue("Rate"));
            // A mapper type without a provider raises ArgumentException.
            Assert.Throws<ArgumentException>(() => plugin.GetDataProvider(MapperType.CustomerCodes));
        }
    }
}
