using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// The role that receives data into the new bookkeeping product.
    /// </summary>
    public interface ITargetPlugin : IPlugin
    {
        IImportPlugin AsImportPlugin();
        ICompletionScreen GetCompletionScreen();
        /// <summary>
        /// Called with the company name before any import begins; false means the import cannot
        /// proceed.
        /// </summary>
        bool SetupImport(string companyName);

        IOutputFileNames FileNames { get; }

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
