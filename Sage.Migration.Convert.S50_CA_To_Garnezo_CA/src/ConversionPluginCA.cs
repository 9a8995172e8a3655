/*
 * Drives the Canadian conversion as a wizard plugin. The constructor fixes the company currency to
 * CAD and the country to CA, and marks both import and export as required. Mappers are built
 * lazily and cached in _mappers. GetNewMapper reads the accounts answer from the options page,
 * passes it to the export source, then adds or replaces the account mappers by type. SetupImport
 * reads the wizard pages and stores the middle-ground XML path in InputXmlFile. Import later hands
 * that path and the output folder to a newly built importer.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;
using System.Threading;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.Migration.Wizard;
using System.Globalization;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ConversionPluginCA : BaseConversionPlugin
    {
        /// <summary>
        /// Cache behind Mappers. Null means not built yet, and ResetMappers sets it back to null so
        /// the next read rebuilds it.
        /// </summary>
        private List<IGenericMapper> _mappers = null;
        public override IPluginProperties Properties
        {
            get
            {
                // A new properties object is built on every read, with only the second argument
                // filled.
                return new PluginProperties(
                    "",
                    "Sage50CA:BelviVan",
                    "",
                    ""
                );
            }
        }

        protected bool ImportStarted { get; set; }
        protected string InputXmlFile { get; set; }
        protected ITargetApplicationImporter Importer { get; set; }

        /// <summary>
        /// Builds a new factory on every read from the current company name, output folder,
        /// InputXmlFile and Mappers, so it reflects whatever SetupImport last stored.
        /// </summary>
        protected BelviVanEntityImporterFactory ImporterFactory
        {
            get
            {
                return new BelviVanEntityImporterFactory(
                    new OutputFileNames(
                        SageMigration.CompanyName,
                        SageMigration.OutputFolder),
                        InputXmlFile,
                    Mappers);
            }
        }

        private BelviVanImporter ImporterPlugin
        {
            get
            {
                // Each read creates a new importer over a new factory; Import keeps the one it
                // uses in Importer.
                return new BelviVanImporter(ImporterFactory);
            }
        }

        /// <summary>
        /// Clears earlier status messages and sets the Canadian currency and country on the shared
        /// SageMigration settings; SetupImport sets both required flags again.
        /// </summary>
        public ConversionPluginCA()
        {
            Status.ClearMessages();
            SageMigration.CompanyISOBaseCurrency = "CAD";
            SageMigration.CompanyISOCountry = "CA";
            SageMigration.ImportRequired = true;
            SageMigration.ExportRequired = true;
        }


        public override void SetCulture()
        {
            CultureInfo newCulture = null;

            string currentCulture = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();
            // Any language other than French, not only English, gets en-ca. For example "de" gives
            // en-ca, while "fr" gives fr-ca.
            if (currentCulture == "en" || currentCulture != "fr")
            {
                newCulture = CultureInfo.CreateSpecificCulture("en-ca");
            }
            else //fr
            {
                newCulture = CultureInfo.CreateSpecificCulture("fr-ca");
            }

            Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.SetNewCulture(newCulture);
        }

        public override IEnumerable<IGenericMapper> Mappers
        {
            get
            {
                if (_mappers == null)
                {
                    InitializeMappers();
                }
                return _mappers;
            }
        }

        /// <summary>
        /// Starts the cache with only the Canadian tax rates and migration options mappers;
        /// nominal, control and default account mappers are added through GetNewMapper.
        /// </summary>
        private void InitializeMappers()
        {
            _mappers = new List<IGenericMapper>();
            var builder = new MapperBuilder(Source.AsExportPlugin(), Target.AsImportPlugin(), this);
            _mappers.Add(builder.GetMapper(MapperType.TaxRatesForCanada));
            _mappers.Add(builder.GetMapper(MapperType.MigrationOptions));
        }

        /// <summary>
        /// Finds the accounts answer on the options page and passes it to the export source as
        /// ActiveAccountsOnly. It then returns the cached mapper of the given type, adding a newly
        /// built one if none is cached, or swapping it in when its option or fixed list sizes
        /// differ.
        /// </summary>
        public override IGenericMapper GetNewMapper(MapperType type)
        {
            var stepModel = Contents.PageContent(S50PageName.PAGE_OPTION) as MappingModel;
            bool activeAccountsOnly = false;
            // If several MigrationOptions entries hold the accounts key, the last one wins; with
            // none, activeAccountsOnly stays false.
            foreach (var mapper in stepModel.Mappers)
            {
                if (mapper.Type == MapperType.MigrationOptions)
                {
                    foreach (var x in mapper.Mappings.Keys)
                    {
                        if (x.Key.Equals(EQuestionIds.Accounts.ToString()))
                        {
                            // The answer to the accounts question is stored as a string key and compared
                            // as a number with the exclude-inactive (active accounts) option value.
                            activeAccountsOnly = (MigrationOptions.AllAccounts_None.ToShort() == System.Convert.ToInt32(mapper.Mappings[x].Key));
                        }
                    }
                }
            }
            
            var builder = new MapperBuilder(Source.AsExportPlugin(), Target.AsImportPlugin(), this);

            (Source as ExportPluginCA).ActiveAccountsOnly = activeAccountsOnly;
            
            
            IGenericMapper newMapper = null;

            // Only nominal codes, control accounts and default accounts produce a mapper; for any other
            // type newMapper stays null.
            switch (type)
            {
                case MapperType.NominalCodes:
                case MapperType.ControlAccounts:
                case MapperType.DefaultAccounts:
                    newMapper = builder.GetMapper(type);
                    break;
            }
            // Types outside the three account types come only from the cache and give null when
            // not cached.
            if (newMapper == null)
            {
                return _mappers.FirstOrDefault(u => u.Type == type);
            }
            var existingMapper = _mappers.FirstOrDefault(u => u.Type == type);
            if (existingMapper == null)
            {
                _mappers.Add(newMapper);
            }
            //Count could be different if the source has been changed from the first browse, so replace it.
            else if ((existingMapper.OptionList.Count() != newMapper.OptionList.Count() || existingMapper.FixedList.Count() != newMapper.FixedList.Count()))
            {
                // For example, a cached list of 40 options against a new one of 42 is replaced.
                // Equal counts keep the cached mapper even if the entries differ.
                _mappers.Remove(existingMapper);
                _mappers.Add(newMapper);
            }
            return _mappers.FirstOrDefault(u => u.Type == type);
        }

        public override void ResetMappers()
        {
            // Only drops the cache; the next Mappers read rebuilds the two base mappers.
            _mappers = null;
        }

        public override IReadOnlyDictionary<string, object> PageSet
        {
            get
            {
                return (ReadOnlyDictionary<string, object>)new MigrationPageSet(this).Pages();
            }
        }

        /// <summary>
        /// Both flags are set before the null check, so they hold even when it returns false.
        /// Otherwise the result is Target.SetupImport's answer for the company name read from the
        /// pages.
        /// </summary>
        public override bool SetupImport(IPageContentHandler pageContent)
        {
            SageMigration.ImportRequired = true;
            SageMigration.ExportRequired = true;

            if (pageContent == null)
            {
                return false;
            }

            var readUiContents = new ReadUiContents();
            readUiContents.ReadContents(pageContent);
            readUiContents.SetValues();

            InputXmlFile = readUiContents.MiddleGroundFilename;
            string companyName = readUiContents.CompanyName;
            return Target.SetupImport(companyName);
        }

        public override bool Import(IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource)
        {
            // Runs the delete helper on the output folder before the importer writes anything
            // there.
            new Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper.DeleteExistingFiles().Delete(SageMigration.OutputFolder);

            // Takes a new importer built from the current InputXmlFile and Mappers.
            Importer = ImporterPlugin;
            ImportStarted = true;
            updateProgress.UpdateLabel("#Progress_CreateJsonOutput#");
            
            string xmlInputFile = InputXmlFile;
            string outputFolder = SageMigration.OutputFolder;
            // The importer's result is returned unchanged, and FinishProgress runs whatever that
            // result is.
            var resultsOk = Importer.Import(xmlInputFile, outputFolder, updateProgress, cancelTokenSource);
            updateProgress.FinishProgress("#Progress_OutputCreated#");
            return resultsOk;
        }
    }
}
