/*
 * Finds the installed Sage version and launches the accounts application with the given data path.
 * Exceptions are reported as information, using a not-installed code for launch errors and a
 * general failure code otherwise, and the method then returns false.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class LaunchImportApplication : ILaunchImportApplication
    {
        public bool LaunchApplication(String dataPath)
        {
            var launched = false;
            try
            {
                var findVersion = new Sage50FindVersion();

                // Both steps share one try block, so a failure to find the version is reported
                // through the same catches.
                launched = Sage50Launcher.LaunchAccountsApplication(findVersion.FindVersion("Sage"), dataPath);
            }
            catch (LaunchDestinationExeException ex)
            {
                Status.Info(StatusArea.None, ex.Message,(int)MessageType.exMigrationSage50NotInstalled, "", MessageDetailLevel.Minimum);
            }
            catch (Exception ex)
            {
                Status.Info(StatusArea.None, ex.Message, (int)MessageType.exLaunchAccountsFailure, "", MessageDetailLevel.Minimum);
            }

            return launched;
        }
    }
}
