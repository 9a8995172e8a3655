using System;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Finds the installed accounts program (the SBDDesktop process the plug-in watches for).
    /// </summary>
    public class Sage50FindVersion
    {
        private const string AccountsProgram = "SBDDesktop.exe";

        /// <summary>
        /// The path of the accounts program registered with Windows, if its file names the given
        /// maker; the empty string otherwise.
        /// </summary>
        public string FindVersion(string companyName)
        {
            var path = Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" + AccountsProgram, null, null) as string;
            if (string.IsNullOrEmpty(path) || !File.Exists(path))
            {
                return string.Empty;
            }

            var maker = FileVersionInfo.GetVersionInfo(path).CompanyName ?? string.Empty;
            return maker.StartsWith(companyName, StringComparison.OrdinalIgnoreCase) ? path : string.Empty;
        }
    }
}
