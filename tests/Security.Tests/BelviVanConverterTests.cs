using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Xunit;

namespace Security.Tests
{
    [Collection("Sage50CA source")]
    public class BelviVanConverterTests
    {
        private readonly SourceFixture _source;
        public BelviVanConverterTests(SourceFixture source) { _source = source; }

        [Fact]
        public void Explore()
        {
            var Plugins = _source.Plugins;
            _source.Open(_source.SampleCompany);
            var output = "/tmp/explore/out";
            var contents = new PageContentHandler();
            contents.AddContent(new WelcomeModel { PageName = S50PageName.PAGE_WELCOME, SourcePluginShortName = _source.Source.Properties.PluginShortName, TargetPluginShortName = "BelviVan" });
            contents.AddContent(new SelectCompanyModel { PageName = S50PageName.PAGE_COMPANY_SELECTION, CompanyPath = _source.SampleCompany });
            contents.AddContent(new S50CACompanySettingsModel
            {
                PageName = S50PageName.PAGE_SETTING1, CompanyName = "Sample Company", Address1 = "100 King Street West", City = "Toronto",
                Province = "Ontario", PostCode = "M5X 1A9", Phone = "416-555-0100", ISOCountry = "CA", ISOBaseCurrency = "CAD",
                FiscalStartDate = new DateTime(2024, 1, 1), ExportStartDate = new DateTime(2024, 1, 1)
            });
            contents.AddContent(new OutputFolderModel { PageName = S50PageName.PAGE_OUTPUT_FOLDER, OutputFolder = output });
            Plugins.Converter.Contents = contents;
            var options = Plugins.GetMapper(MapperType.MigrationOptions);
            options.ApplyDefaultMapping();
            contents.AddContent(new MappingModel { PageName = S50PageName.PAGE_OPTION, Mappers = new List<IGenericMapper> { options } });
            var tax = Plugins.GetMapper(MapperType.TaxRatesForCanada);
            tax.ApplyDefaultMapping();
            contents.AddContent(new S50MappingModel { PageName = S50PageName.PAGE_MAPPING_TAX, Mappers = new List<IGenericMapper> { tax } });
            var log = new List<string>();
            foreach (var m in new[] { options, tax }) Dump(m, log);
            foreach (var mapping in new[] { Tuple.Create(S50PageName.PAGE_MAPPING_ACT_CATEGORY, MapperType.NominalCodes), Tuple.Create(S50PageName.PAGE_MAPPING_CONTROL_ACT, MapperType.ControlAccounts), Tuple.Create(S50PageName.PAGE_MAPPING_DEFAULT_ACT, MapperType.DefaultAccounts) })
            {
                var mapper = Plugins.GetNewMapper(mapping.Item2);
                mapper.ApplyDefaultMapping();
                Dump(mapper, log);
                contents.AddContent(new S50MappingModel { PageName = mapping.Item1, Mappers = new List<IGenericMapper> { mapper } });
            }
            File.WriteAllLines("/tmp/explore/mappers.txt", log);
            contents.AddContent(new S50CAEmployeeModel { PageName = S50PageName.PAGE_PELRERA_EMPLOYEE });
            var progress = new UpdateProgress();
            progress.PrepareControls(new ProgressBar(), new Label());
            var ok = _source.Source.Export(contents, progress, new CancellationTokenSource());
            File.WriteAllLines("/tmp/explore/status-export.txt", Status.Messages.Select(m => m.Severity + " " + m.Area + " " + m.Description));
            Assert.True(ok);
            File.Copy(Path.Combine(output, "Sample Company.xml"), "/tmp/explore/exported.xml", true);
            System.Security.Cryptography.CryptoConfig.AddAlgorithm(typeof(System.Security.Cryptography.RijndaelManaged), "http://www.w3.org/2001/04/xmlenc#aes256-cbc");
            var doc = new ExportXMLHelper().LoadContent(Path.Combine(output, "Sample Company.xml"));
            File.WriteAllLines("/tmp/explore/status-load.txt", Status.Messages.Select(m => m.Severity + " " + m.Area + " " + m.Description));
            doc.Save("/tmp/explore/exported-plain.xml");
            Status.ClearMessages();
            Assert.True(Plugins.Converter.SetupImport(contents));
            var ok2 = Plugins.Converter.Import(progress, new CancellationTokenSource());
            File.WriteAllLines("/tmp/explore/status-import.txt", Status.Messages.Select(m => m.Severity + " " + m.Area + " " + m.Description));
            Assert.True(ok2);
        }

        private static void Dump(IGenericMapper m, List<string> log)
        {
            log.Add("== " + m.Type + " fixed " + m.FixedList.Count() + " options " + m.OptionList.Count());
            foreach (var kv in m.Mappings) log.Add(kv.Key.Key + " " + kv.Key.Description + " => " + (kv.Value == null ? "null" : kv.Value.Key + " " + kv.Value.Description));
        }
    }
}
