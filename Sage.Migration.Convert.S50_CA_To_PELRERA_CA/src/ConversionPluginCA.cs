/*
 * Plugs the Sage 50 Canada payroll conversion into the migration wizard: it describes the plugin,
 * picks a Canadian UI culture, supplies the wizard pages and runs the import. SetupImport must run
 * before Import. It stores the middle-ground XML path and prepares the target, and the importer
 * factory reads the target's file names when Import builds it. Import then hands the XML file and
 * output folder to an SBCPayrollImporter, which writes the employee workbook.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Mapper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Mappers;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Threading;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public class ConversionPluginCA : BaseConversionPlugin
    {
        public override IPluginProperties Properties
        {
            get
            {
                return new PluginProperties(CommonConstants.SAGE50CA_PAYROLL, "Sage50CA:SBC Payroll", SAGE50.Sage50CA__SBC_Payroll_Description);
            }
        }

        protected bool ImportStarted { get; set; }

        protected string InputXmlFile { get; set; }

        protected ITargetApplicationImporter Importer { get; set; }

        protected PELRERAEntityImporterFactory ImporterFactory
        {
            get
            {
                // Builds a fresh factory on each read, which opens or creates the workbook named by
                // the target's file names, so read it only once SetupImport has set them.
                return new PELRERAEntityImporterFactory((OutputFileNames)Target.FileNames, InputXmlFile);
            }
        }

        private SBCPayrollImporter ImporterPlugin => new SBCPayrollImporter(ImporterFactory);

        public override void ResetMappers()
        {
        }

        public override void SetCulture()
        {
            CultureInfo targetCulture = null;

            // Only the two-letter language is used, so any English or French regional culture maps
            // to its Canadian form; for example fr-FR becomes fr-ca and de-DE falls to the
            // default, en-ca.
            string twoLetterLang = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();

            switch (twoLetterLang)
            {
                case "en":
                    targetCulture = CultureInfo.CreateSpecificCulture("en-ca");
                    break;
                case "fr":
                    targetCulture = CultureInfo.CreateSpecificCulture("fr-ca");
                    break;
                default:
                    targetCulture = CultureInfo.CreateSpecificCulture("en-ca");
                    break;
            }
            ResourceUtil.SetNewCulture(targetCulture);
        }

        public override IReadOnlyDictionary<string, object> PageSet
        {
            get
            {
                // A new page set is built on each read; the cast throws InvalidCastException if
                // Pages() returns any other dictionary type.
                var pages = (ReadOnlyDictionary<string, object>)new MigrationPageSet(this).Pages();

                return pages;
            }
        }

        public override bool SetupImport(IPageContentHandler pageContent)
        {
            // The flags are set before the null check, so they stay set even when setup returns
            // false.
            SageMigration.ImportRequired = true;
            SageMigration.ExportRequired = true;

            if (pageContent == null)
            {
                return false;
            }

            var readerContent = new ReadUiContents();

            readerContent.ReadContents(pageContent);
            readerContent.SetValues();

            // Kept for Import, which passes it both to the factory, for later deletion, and to the
            // importer as the file to read.
            InputXmlFile = readerContent.MiddleGroundFilename;
            var companyName = readerContent.CompanyName;

            return base.Target.SetupImport(companyName);
        }

        public override bool Import(IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource)
        {
            // Each run gets a new importer and factory, and this is where the workbook is first
            // opened or created.
            Importer = ImporterPlugin;
            ImportStarted = true;

            updateProgress.UpdateLabel("#Progress_CreateExcelOutput#");

            var returnVal = Importer.Import(InputXmlFile, SageMigration.OutputFolder, updateProgress, cancelTokenSource);
            // Runs whether the import returned true or false; an exception such as cancellation
            // leaves the progress unfinished here.
            updateProgress.FinishProgress("#Progress_OutputCreated#");

            return returnVal;
        }
    }
}
