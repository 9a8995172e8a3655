// Stand-in for the migration tool's update web service and its client proxy, WebServiceHandler:
// MigrationToolUpdateCheck answers the latest version of the tool. The version is the one the
// setting "MigrationToolLatestVersion" (appSettings of the running program) names; without the
// setting it is the version of the running program, so no update is reported.
using System.Configuration;
using System.Diagnostics;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class WebServiceHandler
    {
        /// <summary>
        /// The latest version of the migration tool, e.g. "1.2.0.0"; empty when the running program
        /// has no version.
        /// </summary>
        public string MigrationToolUpdateCheck()
        {
            string latest = ConfigurationManager.AppSettings["MigrationToolLatestVersion"];
            if (!string.IsNullOrEmpty(latest))
                return latest;

            Assembly program = Assembly.GetEntryAssembly();
            return program == null ? string.Empty : FileVersionInfo.GetVersionInfo(program.Location).FileVersion ?? string.Empty;
        }
    }
}
