using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    /// <summary>An interface that defines the migration wizards supported import plugin</summary>
    /// <remarks>
    /// All import plugins must support this interface to be successfully used by the migration wizard.
    /// </remarks>
    public interface IImportPlugin : IPluginProperties
        {
        /// <summary>Defines the entities that can be converted by the plugin</summary>
        IEntityProvider GetDataProvider(MapperType type);
        /// <summary>Gets the root path to the Sage application data</summary>
        string SageDataRootPath { get; }
        /// <summary>Does Sage exist</summary>
        /// <returns>True if the plugin has been able to verify the existence of Sage</returns>
        bool SageIsInstalled();
        /// <summary>Prepares to create a company</summary>
        /// <param name="companyName">The name of the company to be created</param>
        /// <param name="destinationDataFolder">The path to where the company will be created</param>
        void SetupMigration(string companyName, string destinationDataFolder);
        /// <summary>Prepare to migrate using the specified input file</summary>
        /// <param name="inputFile">The path to a complete migration input file</param>
        /// <param name="destinationDataFolder">The path to where the Sage data files will be created</param>
        /// <param name="exportPlugin">The export plugin to use</param>
        /// <param name="includeLayoutCopyStage">True if layout files should be copied after the import 
        /// process. This may not be required if template/company recreation is processed</param>
        void SetupImport(string inputFile, string destinationDataFolder, IExportPlugin exportPlugin, bool includeLayoutCopyStage);
        /// <summary>
        /// Takes the same pair of paths as IEntityImporter.Import and also returns a success flag.
        /// </summary>
        bool Import(string middleGroundFileName, string newSageCompanyPath);
        /// <summary>
        /// Returns false if the target application could not be launched for the given data path.
        /// </summary>
        bool LaunchApplication(string dataPath);
        /// <summary>
        /// Returns a string for the new company, as the method name indicates.
        /// </summary>
        string CreateNewSageCompany();
        void Logout();
        /// <summary>
        /// The report returned can be checked with HasContent before it is shown.
        /// </summary>
        IMigrationReport OutputReport();
        /// <summary>
        /// Returns collected issues rather than a flag; an empty collection has Count zero.
        /// </summary>
        IValidationIssues PreMigrationScan();
        }

    }
