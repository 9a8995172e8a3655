/*
 * Drives the target plug-in's ImportPlugin and its helper types directly, with no wizard. The
 * Check helper finds one entity property by reflection, runs the modifiers the ModifierFactory
 * gives for it, then the validators of the ValidatorFactory, and returns whether all validators
 * passed. The validator and report tests depend on the static Status log, so each clears it before
 * writing to it or counting from it. The report test also sets the static
 * SageMigration.DestinationProductName and writes into a temporary folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Modifier;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Xunit;

namespace Security.Tests
{
    /// <summary>
    /// The target plug-in "BelviVan" (006) as the wizard and the converter (001) use it: its
    /// providers, the modifiers and validators the converter runs on every entity, and the reports
    /// and final page of a run.
    /// </summary>
    [Collection("Status")]
    public class BelviVanTargetTests
    {
        /// <summary>
        /// Fixed company details, passed to CreateReport in the report test.
        /// </summary>
        private class ReportSummary : IPluginReportSummary
        {
            public string SoftwareRef => "1";
            public string CompanyName => "Maple Co";
            public string PluginShortName => "Sage50CA";
            public string PluginName => "Sage 50 CA";
        }

        /// <summary>Runs the modifiers and then the validators of one property, as the converter's Validate does.</summary>
        private static bool Check(ITargetEntity entity, string property)
        {
            // The property is looked up by its name, so a misspelt name fails only when the test
            // runs.
            var info = entity.GetType().GetProperty(property);
            foreach (var modifier in new ModifierFactory().GetModifier(info))
            {
                // The value is read again for each modifier, so each modifier sees the change the
                // one before it wrote back.
                object value = info.GetValue(entity);
                if (modifier.Modify(info, ref value, "ID1", "REF1"))
                    info.SetValue(entity, value);
            }
            // All stops at the first failing validator, so validators after it neither run nor
            // log.
            return new ValidatorFactory().GetValidators(info).All(v => v.Validate(info, info.GetValue(entity), "ID1", "REF1"));
        }

        [Fact]
        public void Providers_GiveTheTargetChoicesOfEachMappingPage()
        {
            var plugin = new ImportPlugin();

            var controls = plugin.GetDataProvider(MapperType.ControlAccounts).ListOfKeys().ToList();
            var debtors = controls.Single(c => c.Key == "19");
            Assert.Equal("Trade Debtors", debtors.Description);
            Assert.Equal("TRADE_DEBTORS", debtors.TagValue("Value"));
            Assert.Equal("True", debtors.TagValue("HiddenItem"));

            var defaults = plugin.GetDataProvider(MapperType.DefaultAccounts).ListOfKeys().ToList();
            // The default accounts page offers sixteen target choices.
            Assert.Equal(16, defaults.Count);
            Assert.Equal("2,1", defaults.Single(d => d.Description == "Sales").TagValue("AccountTypeIds"));

            var types = plugin.GetDataProvider(MapperType.NominalCodes).ListOfKeys().ToList();
            Assert.Equal("BANK", types.Single(t => t.Key == "9").TagValue("Code"));

            Assert.Equal(5, plugin.GetDataProvider(MapperType.TaxRatesForCanada).Count);
            // A mapper type the plug-in has no provider for throws rather than giving an empty
            // list.
            Assert.Throws<ArgumentException>(() => plugin.GetDataProvider(MapperType.Departments));
        }

        [Fact]
        public void Validators_ApplyPositionalAndNamedSchemaArguments()
        {
            // Cleared so the error count at the end covers only the checks in this test.
            Status.ClearMessages();

            // Positional: a required string left empty is filled with "N/A" first; a params enum list.
            var invoice = new SalesInvoice();
            Assert.True(Check(invoice, "contact_id"));
            Assert.Equal("N/A", invoice.contact_id);
            Assert.True(Check(new PurchaseArtefactLine { tax_rate_id = "HST_ON" }, "tax_rate_id"));
            Assert.False(Check(new PurchaseArtefactLine { tax_rate_id = "HST_XX" }, "tax_rate_id"));

            // Named: isMandatory/enumValues, documentedRequired/minItems, minLength on an array.
            Assert.False(Check(new OtherPayment(), "transaction_type_id"));
            Assert.False(Check(new OtherPayment { payment_method_id = "BARTER" }, "payment_method_id"));
            Assert.False(Check(new ContactAllocation { allocated_artefacts = new List<AllocatedArtefact> { new AllocatedArtefact() } }, "allocated_artefacts"));
            Assert.False(Check(new Journal { journal_lines = new List<JournalLine> { new JournalLine() } }, "journal_lines"));

            // The five failing checks above log one error each, and the passing checks log none,
            // so the count is exactly five.
            Assert.Equal(5, Status.GetErrorArray().Count());

            // A number out of range is not logged but thrown, for the importer to record.
            Assert.Throws<ValidationException>(() => Check(new PurchaseInvoice { total_amount = 0M }, "total_amount"));
        }

        [Fact]
        public void Modifiers_RoundNumbersToTheirStep_CutLongText_AndMapRegionSpellings()
        {
            Status.ClearMessages();

            var line = new SalesArtefactLine { total_amount = 2.345M, unit_price = 0.12345678901M };
            // A single & runs both checks even when the first one fails, so both values get
            // rounded.
            Assert.True(Check(line, "total_amount") & Check(line, "unit_price"));
            // 2.345 becomes 2.35, so a midpoint rounds away from zero, where banker's rounding
            // would give 2.34.
            Assert.Equal(2.35M, line.total_amount);
            // Unit prices keep nine decimals: 0.12345678901 becomes 0.123456789.
            Assert.Equal(0.123456789M, line.unit_price);

            var opening = new OpeningBalanceJournalLine { debit = 1.005M };
            Check(opening, "debit");
            // Opening balance lines round to cents in the same way: 1.005 becomes 1.01.
            Assert.Equal(1.01M, opening.debit);

            var invoice = new SalesInvoice { reference = new string('R', 30) };
            Assert.True(Check(invoice, "reference"));
            // A reference of 30 characters is cut to 25.
            Assert.Equal(25, invoice.reference.Length);

            var address = new ArtefactAddress { region = "Ont." };
            Check(address, "region");
            // The abbreviation "Ont." is turned into the two-letter code "ON".
            Assert.Equal("ON", address.region);
        }

        [Fact]
        public void TaxCode_OfALineWithAZeroRateTax_IsNoDefaultCode()
        {
            // A BC line with GST at 5% and a PST at 0% on a net of 100.00.
            var taxes = new List<BelviVanTax.TaxInfo>
            {
                new BelviVanTax.TaxInfo { Type = BelviVanTax.TaxType.GST, Rate = 5M, TaxAmount = 5M },
                new BelviVanTax.TaxInfo { Type = BelviVanTax.TaxType.PST, Rate = 0M, TaxAmount = 0M }
            };

            // The line has GST at 5% and PST at 0%, and the expected result is no tax code at all.
            Assert.Null(BelviVanTax.GetMatchingTaxCode("BC", taxes, new DateTime(2021, 6, 1), 100M));
        }

        [Fact]
        public void PstShare_OfACodeWhoseRateChanged_IsTakenAtTheTransactionDate()
        {
            // GST_PST_SK is GST 5% + PST 5% up to 2017-03-22, and GST 5% + PST 6% after, so
            // a 2016 tax of 10.00 holds 5.00 of PST, not 10.00 * 6 / 11.
            Assert.Equal(5.00M, BelviVanTax.GetPstTaxAmount(10.00M, "GST_PST_SK", new DateTime(2016, 6, 1)));
        }

        [Fact]
        public void Reports_AreWrittenForTheRun_AndTheFinalPageLinksThem()
        {
            // The folder is emptied first, so the checks that the files exist can only be met by
            // reports written in this run.
            var folder = Path.Combine(Path.GetTempPath(), "BelviVanTargetTests");
            if (Directory.Exists(folder))
                Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);

            var plugin = new ImportPlugin();
            // The value is kept in the static SageMigration, so it stays set for any later test in
            // the same process.
            SageMigration.DestinationProductName = "BelviVan";
            plugin.SetupMigration("Maple/Co", folder);
            Assert.True(plugin.SetupImport("Maple/Co"));
            // The setup on this company gives an empty pre-migration scan.
            Assert.Equal(0, plugin.PreMigrationScan().Count());

            Status.ClearMessages();
            // A warning makes sure there is something to write in the errors report, and it also
            // gives the final page its warning header.
            Status.Warn(StatusArea.General, "A warning for the errors report");
            plugin.OutputReport().CreateReport("MAPLE.SAI", new ReportSummary());

            var names = (OutputFileNames)plugin.FileNames;
            // The company name "Maple/Co" gives a file name starting "MapleCo - ", so the slash is
            // left out of the name.
            Assert.StartsWith("MapleCo - ", Path.GetFileName(names.PdfSummary));
            Assert.True(File.Exists(names.PdfSummary));
            Assert.True(File.Exists(names.PdfErrors));

            var screen = plugin.GetCompletionScreen();
            Assert.Equal("#FinalPage_Warn_Intro#", screen.HeaderText);
            // The first completion item opens a folder, and the second runs the summary PDF.
            Assert.IsType<OpenExplorer>(screen.CompletionItems[0].Action);
            var summary = Assert.IsType<RunFileAsProcess>(screen.CompletionItems[1].Action);
            Assert.Equal(names.PdfSummary, summary.ExePath);
            // Every item on the final page has the optional completion severity.
            Assert.All(screen.CompletionItems, item => Assert.Equal(CompletionScreenItemSeverity.OptionalCompletion, item.Severity));
        }
    }
}
