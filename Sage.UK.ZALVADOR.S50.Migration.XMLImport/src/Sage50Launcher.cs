using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Checks that the accounts program is installed and starts it on a company.
    /// </summary>
    public static class Sage50Launcher
    {
        public enum SupportedAccountsVersionNumber
        {
            AccountsV24
        }

        /// <summary>
        /// The registered type library of the accounts program's data objects, per version (v24 is
        /// the one the FenveTec interop is built against).
        /// </summary>
        private static readonly Dictionary<SupportedAccountsVersionNumber, string> DataObjectsTypeLibraries = new Dictionary<SupportedAccountsVersionNumber, string>
        {
            { SupportedAccountsVersionNumber.AccountsV24, "{831B5D6B-3C77-4FCE-B693-B4EC1E7C71D6}" },
        };

        /// <summary>
        /// True when the version's data objects are registered on this machine.
        /// </summary>
        public static bool IsSage50AccountsGuidInstalled(SupportedAccountsVersionNumber version)
        {
            using (var typeLibrary = Registry.ClassesRoot.OpenSubKey(@"TypeLib\" + DataObjectsTypeLibraries[version]))
            {
                return typeLibrary != null;
            }
        }

        /// <summary>
        /// Starts the accounts program on the data folder; throws LaunchDestinationExeException
        /// when the program is not there.
        /// </summary>
        public static bool LaunchAccountsApplication(string programPath, string dataPath)
        {
            if (string.IsNullOrEmpty(programPath) || !File.Exists(programPath))
            {
                throw new LaunchDestinationExeException(string.Format("The Sage 50cloud Accounts program was not found ({0}).", programPath));
            }

            Process.Start(new ProcessStartInfo(programPath, "\"" + dataPath + "\""));
            return true;
        }
    }
}
