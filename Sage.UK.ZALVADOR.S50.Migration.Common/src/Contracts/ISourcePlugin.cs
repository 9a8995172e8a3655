using System.Collections.Generic;
using System.Threading;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// The role that reads a company from the old bookkeeping product and exports its data.
    /// </summary>
    public interface ISourcePlugin : IPlugin
    {
        /// <summary>
        /// Returns this plugin seen through its export role.
        /// </summary>
        IExportPlugin AsExportPlugin();

        /// <summary>
        /// Retrieve Core Details about the Company Open, for Informational Purposes
        /// </summary>
        ICompanySummaryInfo CompanySummary { get; }

        /// <summary>
        /// Predefine functionality to prepare the Source for Importing
        /// </summary>
        /// <param name="sourceCompany">The Company to Open</param>
        bool LoadCompany(IOpenSourceCompany sourceCompany);

        /// <summary>
        /// Signal to the Source Plugin to provide us with the Settings
        /// </summary>
        /// <returns>A list of Company Settings</returns>
        ICompanySettingsProvider GetCompanySettings();

        /// <summary>
        /// Signal the Source Plugin to Export the entities defined in it's wizard screens
        /// </summary>
        /// <param name="pageContent">A reference to the Main Form that instructed us to Export</param>
        /// <returns>True = All Exports Successful, False = A Failure Occurred</returns>
        bool Export(IPageContentHandler pageContent, IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource);

        /// <summary>
        /// Items that are selected for processing based on the plugins wizard screens
        /// </summary>
        List<string> PluginSelectionScan { get; }

        /// <summary>
        /// The program is shutting down unexpectedly?
        /// </summary>
        void OnFormClosing();
    }
}
