/*
 * Completion action that finds the installed accounts application and launches it on the given
 * data path. Every failure ends up as a project status message rather than an exception.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport.Helpers
{
    using System;
    using Common.Contracts;

    public class LaunchSage50Action : ICompletionAction
    {
        private readonly string _dataPath;

        public LaunchSage50Action(string dataPath)
        {
            _dataPath = dataPath;
        }

        public void Run()
        {
            // The catch for a missing executable must stay before the general catch. It reports
            // not-installed, and any other exception is reported as a launch failure.
            try
            {
                var findVersion = new Sage50FindVersion();
                Sage50Launcher.LaunchAccountsApplication(findVersion.FindVersion("Sage"), _dataPath);
            }
            catch (LaunchDestinationExeException exception)
            {
                Status.Info(StatusArea.Project, exception.Message, (int)MessageType.exMigrationSage50NotInstalled, "");
            }
            catch (Exception exception)
            {
                Status.Info(StatusArea.Project, exception.Message, (int)MessageType.exLaunchAccountsFailure, "");
            }
        }
    }
}
