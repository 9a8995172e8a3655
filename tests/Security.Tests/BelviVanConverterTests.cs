using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Newtonsoft.Json.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Xunit;

namespace Security.Tests
{
    /// <summary>
    /// The converter runs alone: it shares the source database with the source tests and reads the
    /// status log that every part writes to.
    /// </summary>
    [CollectionDefinition("BelviVan converter", DisableParallelization = true)]
    public class BelviVanConverterCollection : ICollectionFixture<SourceFixture>
    {
    }

    /// <summary>
    /// The "Sage50CA:BelviVan" converter (001) as the wizard joins it: the mapping pages on the
    /// sample company of the database stand-in, then its import of a small middle-ground file
    /// (Data/BelviVan/SmallCompany.xml) into the JSON file whose business part only the service's
    /// private key (Data/BelviVan/PrivateKey.xml, the pair of the shipped public key) opens.
    /// </summary>
    [Collection("BelviVan converter")]
    public class BelviVanConverterTests
    {
        private static readonly string Data = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "BelviVan");
        private static readonly object Lock = new object();
        private static WizardHandler _wizard;
        private static PluginManager _plugins;
        private static readonly Dictionary<string, IGenericMapper> Mappers = new Dictionary<string, IGenericMapper>();
        private static string _json;

        private readonly SourceFixture _source;

        public BelviVanConverterTests(SourceFixture source)
        {
            _source = source;
            lock (Lock)
            {
                if (_wizard == null)
                {
                    VisitMappingPages();
                }
            }
        }

        /// <summary>
        /// Walks the wizard from the settings page to the default accounts page on the sample
        /// company, keeping each page's content as the wizard does on Next.
        /// </summary>
        private void VisitMappingPages()
        {
            _plugins = new PluginManager();
            _plugins.Attach("Sage50CA", "BelviVan");
            _wizard = new WizardHandler(_plugins);
            _wizard.LoadPageSet();
            _wizard.Contents.AddContent(new WelcomeModel { PageName = S50PageName.PAGE_WELCOME, SourcePluginShortName = "Sage50CA", TargetPluginShortName = "BelviVan" });
            _source.Open(_source.SampleCompany);
            foreach (var key in new[] { S50PageName.PAGE_SETTING1, S50PageName.PAGE_OPTION, S50PageName.PAGE_MAPPING_TAX, S50PageName.PAGE_MAPPING_ACT_CATEGORY, S50PageName.PAGE_MAPPING_CONTROL_ACT, S50PageName.PAGE_MAPPING_DEFAULT_ACT })
            {
                var page = (MigrationPage)_wizard.GetPage(key);
                page.OnPageBegin();
                page.OnNextClick();
                var content = page.GetContent();
                _wizard.Contents.AddContent(content);
                if (content is MappingModel mapping)
                {
                    Mappers[key] = mapping.Mappers.Single();
                }
            }
        }

        /// <summary>
        /// The page keys are those of S50PageName.
        /// </summary>
        [Theory]
        [InlineData("S50CAOptionsPage", "Accounts", "Include all records")]
        [InlineData("S50CAMappingTAX", "1", "GST HST")]
        [InlineData("S50CAMappingAccountCategory", "1060", "BANK")]
        [InlineData("S50CAMappingControlAccount", "14", "2310")]
        [InlineData("S50CAMappingControlAccount", "19", "CREATENEW")]
        [InlineData("S50CAMappingDefaultAccount", "8", "4020")]
        public void MappingPage_ShowsTheSourceItems_TheTargetChoices_AndTheDefaultChoice(string page, string item, string choice)
        {
            var mapper = Mappers[page];

            Assert.True(mapper.FixedList.Count() > 1);
            Assert.True(mapper.OptionList.Count() > 2);
            var mapped = mapper.Mappings.Single(m => m.Key.Key == item).Value;
            Assert.Contains(choice, new[] { mapped.Key, mapped.Description, mapped.TagValue("Code") });
        }

        [Fact]
        public void Run_WritesTheJsonFile_WithTheBusinessEncryptedForTheService()
        {
            var file = Run(File.ReadAllBytes(Path.Combine(Data, "SmallCompany.xml")));

            Assert.StartsWith("Sample Company - ", Path.GetFileName(file));
            var provision = JObject.Parse(File.ReadAllText(file));
            Assert.Null(provision["business"]);
            Assert.Equal("Small Company", (string)provision["business_name"]);
            var header = Jose.JWT.Headers((string)provision["encrypted_business"]);
            Assert.Equal("RSA-OAEP", header["alg"]);
            Assert.Equal("A256CBC-HS512", header["enc"]);
            Assert.NotEmpty(Business()["ledger_accounts"]);
        }

        /// <summary>
        /// What a tag of each importer base adds to the business: an invoice, a receipt, a
        /// prepayment and one of the other entities (a journal).
        /// </summary>
        [Theory]
        [InlineData("SalesInvoice", "sales_invoices[?(@.id=='SI_SI-1001_1')].total_amount", "105")]
        [InlineData("SalesReceipt", "contact_payments[?(@.id=='CP_CUS_R-1.1_1')].total_amount", "105")]
        [InlineData("SalesOrderPrepayment", "contact_payments[?(@.id=='CP_CUS_D_SO-11_1')].total_amount", "40")]
        [InlineData("Journal", "journals[?(@.id=='J_1_2024.1')].reference", "J1, JE-1")]
        public void Run_ConvertsATagOfEachImporterBase(string tag, string path, string expected)
        {
            var token = Business().SelectToken(path);

            Assert.True(token != null, tag + ": nothing at " + path);
            Assert.Equal(expected, ((JValue)token).ToString(System.Globalization.CultureInfo.InvariantCulture));
        }

        [Fact]
        public void Run_StopsAtAMultiCurrencyJournal_WithAnErrorAndNoFile()
        {
            var xml = File.ReadAllText(Path.Combine(Data, "SmallCompany.xml")).Replace("Reference=\"JE-1\"", "Reference=\"JE-1\" UseMultiCurrency=\"true\"");

            Assert.Null(Run(Encoding.UTF8.GetBytes(xml)));
            Assert.Contains(Status.GetErrorArray(), m => m.Description.Contains("JE-1") || m.Description.Contains("January bank charges"));
        }

        /// <summary>
        /// The whole path on the sample company: the source plug-in's export of it, with the
        /// journals of every module that the invoices' cost of sales is taken from, converted into
        /// the JSON file with balanced journals, the opening balances, and the 100.00 of deposit D-1
        /// of sales order SO-11 allocated from the order's prepayment to SI-1003.
        /// </summary>
        [Fact]
        public void Run_OnTheExportedSampleCompany_WritesItsRecordsJournalsOpeningBalancesAndDepositAllocation()
        {
            var exported = _source.ExportedFile("BelviVan", S50PageName.PAGE_SETTING1, S50PageName.PAGE_SETTING2, S50PageName.PAGE_OPTION, S50PageName.PAGE_MAPPING_TAX,
                S50PageName.PAGE_MAPPING_ACT_CATEGORY, S50PageName.PAGE_MAPPING_CONTROL_ACT, S50PageName.PAGE_MAPPING_DEFAULT_ACT);

            var file = Run(exported);

            Assert.True(file != null, string.Join(Environment.NewLine, Status.GetErrorArray().Select(m => m.Description)));
            Assert.DoesNotContain(Status.GetWarningArray(), m => m.Description.StartsWith("Allocation ") && m.Description.EndsWith(" was removed."));
            var business = JObject.Parse(Decrypt(file));
            Assert.Equal(new[] { 9, 4, 3, 5, 1, 3, 8 }, new[] { "contacts", "sales_invoices", "purchase_invoices", "contact_payments", "other_payments", "stock_items", "journals" }.Select(k => business[k].Count()));
            Assert.Equal(4, business["journals"].Count(j => ((string)j["id"]).EndsWith("_COGS")));
            Assert.All(business["journals"], j => Assert.Equal(j["journal_lines"].Sum(l => (decimal)l["debit"]), j["journal_lines"].Sum(l => (decimal)l["credit"])));
            Assert.Equal(12000m, (decimal)business.SelectToken("bank_opening_balances[0].debit"));
            Assert.Equal(new[] { ("SI_SI-1003_1", 100m), ("CP_CUS_D_SO-11_1", -100m) },
                business.SelectTokens("contact_allocations[*].allocated_artefacts[*]").Select(a => ((string)a["artefact_id"], (decimal)a["amount"])));
        }

        /// <summary>
        /// Credit note PC-601 refunded on posting less a 10% discount, through account 5400, which
        /// is no bank account: the refund (10.50) and the payment of the discount invoice (1.05) go
        /// to the suspense bank, and the suspense journal moves the net 9.45 to 5400.
        /// </summary>
        [Fact]
        public void Run_OnACreditNoteRefundedLessADiscountThroughANonBankAccount_MovesTheNetRefundToThatAccount()
        {
            var xml = File.ReadAllText(Path.Combine(Data, "SmallCompany.xml")).Replace(
                "PaymentMethod=\"PAY_LATER\" JournalId=\"204\" InvoiceAmount=\"-10.50\" VendorCustomerId=\"1\" VendorCustomerName=\"Great Lakes Supply\" BankAccountNo=\"0\"",
                "PaymentMethod=\"CHEQUE\" InvoicePaidOnPost=\"true\" DiscPercent=\"10\" JournalId=\"204\" InvoiceAmount=\"-10.50\" VendorCustomerId=\"1\" VendorCustomerName=\"Great Lakes Supply\" BankAccountNo=\"5400\"");

            var file = Run(Encoding.UTF8.GetBytes(xml));

            Assert.True(file != null, string.Join(Environment.NewLine, Status.GetErrorArray().Select(m => m.Description)));
            var lines = JObject.Parse(Decrypt(file))["journals"].Where(j => ((string)j["id"]).EndsWith(".SUS")).SelectMany(j => j["journal_lines"]);
            Assert.Equal(9.45m, lines.Where(l => (string)l["ledger_account_id"] == "LA_5400").Sum(l => (decimal)l["debit"] - (decimal)l["credit"]));
        }

        /// <summary>
        /// Payment OP-900 posts a line to the receivable control account, which starts a suspense
        /// journal, and has a taxed negative line, so it is migrated as a journal entry instead:
        /// its suspense journal goes with it and is not saved with the next payment, OP-901.
        /// </summary>
        [Fact]
        public void Run_OnAPaymentMigratedAsAJournalEntry_WritesNoSuspenseJournalForIt()
        {
            var xml = File.ReadAllText(Path.Combine(Data, "SmallCompany.xml")).Replace("<OtherPayments>",
                "<OtherPayments><OtherPayment Id=\"19\" JournalId=\"209\" Date=\"2024-02-20T00:00:00\" VendorCustomerId=\"1\" VendorCustomerName=\"Great Lakes Supply\" PaymentMethod=\"CHEQUE\" PaymentNo=\"OP-900\" BankAccountNo=\"1060\" Amount=\"4.75\" PaymentMethodReference=\"1000\"><LineItems>"
                + "<OtherPaymentItem ItemDesc=\"Deposit\" LineNum=\"1\" Quantity=\"1.0000\" Price=\"10.0000\" TotalLineAmount=\"10.00\" AccountNo=\"1200\" TaxAmount=\"0\" />"
                + "<OtherPaymentItem ItemDesc=\"Returned paper\" LineNum=\"2\" Quantity=\"-1.0000\" Price=\"5.0000\" TotalLineAmount=\"-5.25\" AccountNo=\"5690\" TaxCodeId=\"1\" TaxAmount=\"-0.25\" TaxRevision=\"1\" />"
                + "</LineItems></OtherPayment>");

            var file = Run(Encoding.UTF8.GetBytes(xml));

            Assert.True(file != null, string.Join(Environment.NewLine, Status.GetErrorArray().Select(m => m.Description)));
            Assert.Contains(Status.GetWarningArray(), m => m.Description.Contains("OP-900") && m.Description.Contains("journal entry"));
            Assert.DoesNotContain(JObject.Parse(Decrypt(file))["journals"], j => ((string)j["id"]).StartsWith("J_209_"));
        }

        /// <summary>
        /// Imports the middle-ground file as the converter does after the wizard's output folder
        /// page; returns the JSON file written, or null.
        /// </summary>
        private string Run(byte[] middleGround)
        {
            var output = Path.Combine(Path.GetTempPath(), "belvivan-converter-tests");
            if (Directory.Exists(output))
            {
                Directory.Delete(output, true);
            }
            Directory.CreateDirectory(output);
            // The converter keeps the taxes it reads in Global for the whole process; each run here
            // stands for a run of the program.
            Global.CompanyTaxList = null;
            Global.TaxAuthorityList = null;
            _wizard.Contents.AddContent(new OutputFolderModel { PageName = S50PageName.PAGE_OUTPUT_FOLDER, OutputFolder = output });
            Status.ClearMessages();
            Assert.True(_plugins.Converter.SetupImport(_wizard.Contents));
            File.WriteAllBytes(Path.Combine(output, SageMigration.CompanyName + ".xml"), middleGround);
            SageMigration.NumberYearToExport = 1;
            var progress = new UpdateProgress();
            progress.PrepareControls(new ProgressBar(), new Label());

            var done = _plugins.Converter.Import(progress, new CancellationTokenSource());

            var file = Directory.GetFiles(Path.Combine(output, "BelviVan"), "*.json").SingleOrDefault();
            Assert.Equal(done && !Status.HasErrors, file != null);
            return file;
        }

        /// <summary>
        /// The business part of the file the small company gives, opened with the private key.
        /// </summary>
        private JObject Business()
        {
            lock (Lock)
            {
                if (_json == null)
                {
                    var file = Run(File.ReadAllBytes(Path.Combine(Data, "SmallCompany.xml")));
                    Assert.True(file != null, string.Join(Environment.NewLine, Status.GetErrorArray().Select(m => m.Description)));
                    _json = Decrypt(file);
                }
                return JObject.Parse(_json);
            }
        }

        /// <summary>
        /// The business part of a JSON file (as JSON text), opened with the private key.
        /// </summary>
        private static string Decrypt(string file)
        {
            using (var rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(File.ReadAllText(Path.Combine(Data, "PrivateKey.xml")));
                return Jose.JWT.Decode((string)JObject.Parse(File.ReadAllText(file))["encrypted_business"], rsa);
            }
        }
    }
}
