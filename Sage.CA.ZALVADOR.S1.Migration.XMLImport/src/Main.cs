using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport
{
    /// <summary>
    /// Stands in where a record is required but no data exists; it is built with an empty key and
    /// no payload.
    /// </summary>
    public class NullDataRecord: DataRecord
    {
        public NullDataRecord(): base("", null)
        {
            
        }
    }

    /// <summary>
    /// Import plugin for the migration wizard. It does not import data itself; it supplies
    /// matchers, output file names, the pre-migration open-file check, the reports and the
    /// completion screen.
    /// </summary>
    public class ImportPlugin : BImportPlugin, IImportPlugin, IPluginProperties, ITargetPlugin
    {
        #region Fields

        /// <summary>
        /// Never assigned in this class, so rollback is only reached if something else sets
        /// ImportStarted and this importer.
        /// </summary>
        private ITargetApplicationImporter _importer;
        /// <summary>
        /// Null until SetupImport(companyName) runs; OutputReport and PreMigrationScan depend on it
        /// being set first.
        /// </summary>
        private OutputFileNames _fileNames;

        #endregion

        #region Properties

        private string CompanyName { get; set; }

        public IOutputFileNames FileNames => _fileNames;
        public string InputXMLFile { get; private set; }

        public bool SupportsHalfWayMigration { get; private set; }

        /// <summary>
        /// Indicates whether the Plugin will create the company in the application
        /// </summary>
        public bool CreatesCompany { get; private set; }

        public string SageDataRootPath { get; private set; }
        public bool CanRemoveCompany { get; private set; }

        public string PluginShortName => ResourceUtil.GetString("PluginShortName_SageAccounting");

        public string PluginName => ResourceUtil.GetString("PluginFullName_SageAccounting");
        protected bool ImportStarted { get; set; }
        public string PluginIdentifier => "BelviVan";

        /// <summary>
        /// A new PluginProperties object is built on every read.
        /// </summary>
        public IPluginProperties Properties => new PluginProperties(AssemblyBuildNumber, PluginIdentifier, PluginName, PluginShortName);
        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="ImportPlugin">ImportPlugin</see>
        /// class.
        /// </summary>
        public ImportPlugin()
        {
            ImportStarted = false;
            // Taken from the folder that holds this plugin's assembly, not from any company data
            // location.
            SageDataRootPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
        }

        /// <summary>
        /// This plugin does not create a company
        /// </summary>
        /// <returns>Always null</returns>
        public string CreateNewSageCompany()
        {
            return null;
        }

        /// <summary>
        /// Gets an EntityProvider based upon the given ProviderType.
        /// This is used to allow the user to adjust the matching
        /// between given input data and existing data in Sage.
        /// There will be one EntityProvider type for each datatype
        /// and the invoker will specify which provider it wants
        /// </summary>
        /// <example>
        /// For customers, the invoker may want to link the input
        /// data to existing customers within Sage, they would
        /// call this function with a CustomerProviderType.
        /// This plugin should return a CustomerEntityProvider
        /// which contains methods and data to enable this mapping
        /// to be performed by the user
        /// </example>
        /// <param name="type">The provider to return</param>
        /// <returns>The provider that was requested</returns>
        public IEntityProvider GetDataProvider(MapperType type)
        {
            return EntityProviderFactory.GetProvider(type);
        }

        /// <summary>
        /// Returns true if we should hide the given page
        /// </summary>
        public bool HidePage(EPages page)
        {
            // no options to hide
            return false;
        }

        /// <summary>
        /// The import is not run by this plugin
        /// </summary>
        /// <param name="middleGroundFileName">The input file to load</param>
        /// <returns>Always false</returns>
        public bool Import(string middleGroundFileName, string newSageCompanyPath)
        {
            return false;
        }

        /// <summary>
        /// Returns whether the destination application is open for access.
        /// </summary>
        public bool IsDestinationOpen()
        {
            return false;
        }

        /// <summary>
        /// There is no destination application to launch; always succeeds.
        /// </summary>
        public bool LaunchApplication(string dataPath)
        {
            return true;
        }

        public void Logout()
        {
        }

        /// <summary>
        /// Creates output reports for the migration
        /// </summary>
        public IMigrationReport OutputReport()
        {
            return new MigrationReports(_fileNames);
        }
        
        /// <summary>
        /// Checks whether any of the output files are already open.
        /// </summary>
        /// <returns></returns>
        public IValidationIssues PreMigrationScan()
        {
            // Uses the shared output folder, so SetupMigration must run before this scan.
            FilesAlreadyOpen openCheck = new FilesAlreadyOpen(Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration.OutputFolder);
            // Covers every report and data file name, so a PDF left open by an earlier run is
            // reported before the migration starts.
            openCheck.AddListOfFiles(_fileNames.FilesToCheck());
            return openCheck.Check();
        }

        /// <summary>
        /// Removes a Sage 50, Sage 200, Sage 200 in SQL or Sage Cloud company created by the CreateNewSageCompany function
        /// </summary>
        /// <param name="companyPath">The full path of the company to remove</param>
        /// <param name="onlyIfBlank">States whether the company should be removed only if it is found to be blank</param>
        /// <returns>True if the removal was successful, otherwise false</returns>
        public bool RemoveSageCompany(string companyPath, bool onlyIfBlank)
        {
            try
            {
                // When no import has started there is nothing to undo, so removal counts as
                // successful without touching the importer.
                if (!ImportStarted)
                {
                    //nothing to roll back
                    return true;
                }
                // Any exception thrown by the rollback is caught below and turned into a false
                // result.
                _importer.Rollback(companyPath);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Checks whether Sage 50, Sage 200, Sage 200 in SQL or Sage Cloud appears to be installed
        /// </summary>
        /// <returns>True if the product appears to be installed, otherwise false</returns>
        public bool SageIsInstalled()
        {
            return true;
        }

        /// <summary>
        /// Receives the details required to run the import
        /// </summary>
        /// <param name="inputFile">The input file to be imported</param>
        /// <param name="destinationDataFolder">The output folder expected</param>
        /// <param name="exportPlugin">The plugin that has exported the data</param>
        /// <param name="includeLayoutCopyStage">Indicates whether Form Layouts should be copied</param>
        public void SetupImport(string inputFile, string destinationDataFolder, IExportPlugin exportPlugin, bool includeLayoutCopyStage)
        {
        }

        /// <summary>
        /// Receives the details required to run the import
        /// </summary>
        /// <param name="companyName">The new name of the migration</param>
        /// <param name="destinationDataFolder">The output folder</param>
        public void SetupMigration(string companyName, string destinationDataFolder)
        {
            // These values are stored in shared static state that OutputFileNames and the
            // completion screen read later, so they must be set before SetupImport(companyName).
            SageMigration.CompanyName = companyName;
            SageMigration.OutputFolder = destinationDataFolder;
        }

        /// <summary>
        /// Returns the class of the Import plugin as an IImportPlugin.
        /// This convenience method is used to simplify casting between plugin types
        /// </summary>
        /// <returns>This object as an IImportPlugin</returns>
        public IImportPlugin AsImportPlugin()
        {
            return this;
        }

        /// <summary>
        /// Returns the information to populate the control displayed
        /// at the last stage of the migration
        /// </summary>
        /// <returns>An object of details for the end screen</returns>
        public ICompletionScreen GetCompletionScreen()
        {
            CompletionScreen completion = new CompletionScreen();

            // Outcome
            if (Status.HasErrors)
            {
                // Errors take priority over warnings, so a run that has both shows the error
                // wording.
                completion.HeaderText = "#FinalPage_Error_Intro#";
                completion.BodyText = "#FinalPage_Error_Desc#";
            }
            else if (Status.HasWarnings)
            {
                completion.HeaderText = "#FinalPage_Warn_Intro#";
                completion.BodyText = "#FinalPage_Warn_Desc#";
            }
            else
            {
                completion.HeaderText = "#FinalPage_Success_Intro#";
                completion.BodyText = "#FinalPage_Success_Desc#";
            }

            // Destination folder shortcut
            string destFolder = SageMigration.OutputFolder + "\\" + SageMigration.DestinationProductName;
            if (Directory.Exists(destFolder))
            {
                // The shortcut is offered only when the folder exists, so no dead link is shown.
                completion.AddScreenItem(Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources.File, "#FinalPage_OpenFolder#", new OpenExplorer(destFolder), CompletionScreenItemSeverity.OptionalCompletion);
            }

            // Log files shortcuts
            if (_fileNames != null)
            {
                // A report is written only when it has content, so each shortcut depends on its
                // file existing. The errors PDF is not offered here.
                if (File.Exists(_fileNames.PdfSummary))
                {
                    completion.AddScreenItem(Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources.PDFFile1, "#FinalPage_OpenPdfSummary#", new RunFileAsProcess(_fileNames.PdfSummary), CompletionScreenItemSeverity.OptionalCompletion);
                }
                if (File.Exists(_fileNames.PdfDetailed))
                {
                    completion.AddScreenItem(Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources.PDFFile1, "#FinalPage_OpenPdfDetail#", new RunFileAsProcess(_fileNames.PdfDetailed), CompletionScreenItemSeverity.OptionalCompletion);
                }
            }

            return completion;
        }

        /// <summary>
        /// The import options to use for user preference selection.
        /// </summary>
        public List<string> PluginSelectionScan => null; 

        public bool SetupImport(string companyName)
        {
            CompanyName = companyName;
            // Builds the timestamped names from the output folder as it stands at this point; the
            // output directory is created as part of this call.
            _fileNames = new OutputFileNames(companyName, SageMigration.OutputFolder);
            return true;
        }

        public void OnFormClosing()
        {
            //empty.
        }

        //Interface implementation
        string IPluginProperties.AssemblyBuildNumber
        {
            get { return AssemblyBuildNumber; }
        }
    }
}
