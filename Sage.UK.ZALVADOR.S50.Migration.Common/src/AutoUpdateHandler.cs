/*
 * Wraps an auto-update client and update manager to check for, install and report on updates of
 * the migration tool. The static constructor builds the client with proxy settings and a server
 * address read from the registry, and every request carries an AppInstall description built fresh
 * from OS, version, locale and the shared DicAttributes. CheckForUpdates and InstallUpdate both
 * call GetFeeds first, which copies any feed values into the registry and reports whether updates
 * exist, and only then run the update manager with a command entity. The submission helpers format
 * result strings for reporting a migration.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Management;
using System.Windows.Forms;
using Microsoft.Win32;
using Sage.Central.AutoUpdateManager;
using Sage.Ssdp.Security.Client;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public static class AutoUpdateHandler
    {
        private static readonly AutoUpdateClient UpdateClient;
        /// <summary>
        /// Extra attributes sent with every request through AppInstallData; each key appears once
        /// because AddAttribute replaces an existing entry.
        /// </summary>
        private static readonly Dictionary<string, string> DicAttributes;
        private const string SubmissionSep = "|";
        private const string SubmissionVersionNum = "V10";
        private const string AutoupdateProductId = "Sage.UK.ZALVADOR.Accounts.Migration.Tool";

        public enum UpdateResult
        {
            NoUpdateAvailable,
            ServerNotReachable,
            InstallNow,
            Cancelled,
            NotNow,
            ShowVersionWarning,
            MandatoryUpdateRefused
        }
        
        static AutoUpdateHandler()
        {
            DicAttributes = new Dictionary<string, string>();
            
            DicAttributes = new Dictionary<string, string>();
            
            // Timeouts are in milliseconds; the server address comes from SageUpdateServerUrl, so
            // a registry override takes effect only when this static constructor runs.
            UpdateClient = new AutoUpdateClient
            {
                UseProxy = true,
                UseDefaultProxy = true,
                UseDefaultProxyCredentials = true,
                UpdateServiceUri = SageUpdateServerUrl,
                ConnectTimeout = 2000,
                CheckTimeout = 3000,
                DownloadActivityTimeout = 3000
            };

            if (Debugger.IsAttached)
            {
                    UpdateClient.ConnectTimeout = 2000;
                    UpdateClient.CheckTimeout = 3000;
                    UpdateClient.DownloadActivityTimeout = 3000;
            }
         }

        // Static Methods
        public static ExitCode CheckForUpdates()
        {
            //  Debug override to shorten timeouts as long as we're in VS
            if (Debugger.IsAttached)
            {
                // Shortens the shared manager settings' timeouts before the check while a debugger
                // is attached.
                AutoUpdateManagerSettings.Instance.CheckTimeout = 4000;
                AutoUpdateManagerSettings.Instance.ConnectTimeout = 2000;

            }

            // When GetFeeds reports no updates this returns ExitCode.Error without calling the
            // update manager.
            if (!GetFeeds())
            {
                return ExitCode.Error;
            }

            IEntity result = new Entity
            {
                Command = Command.CheckForUpdates,
                ProductId = AutoupdateProductId,
                Version = AppVersion,
                Culture = CultureInfo.CurrentCulture.ToString(),
                SerialNumber = ""
            };

            return AutoUpdateManager.Instance.RunAutoUpdate(result);
        }
        
        public static ExitCode InstallUpdate()
        {
            //  Debug override to shorten timeouts as long as we're in VS
            if (Debugger.IsAttached)
            {
                AutoUpdateManagerSettings.Instance.CheckTimeout = 4000;
                AutoUpdateManagerSettings.Instance.ConnectTimeout = 2000;

            }

            if (!GetFeeds())
            {
                return ExitCode.Error;
            }

            IEntity result = new Entity
            {
                Command = Command.InstallUpdates,
                ProductId = AutoupdateProductId,
                Version = AppVersion,
                Culture = CultureInfo.CurrentCulture.ToString(),
                SerialNumber = ""
            };

            return AutoUpdateManager.Instance.RunAutoUpdate(result);
        }

        public static void RemoveAttribute(string sKey)
        {
            if (DicAttributes.ContainsKey(sKey))
            {
                DicAttributes.Remove(sKey);
            }
        }

        public static void ClearAttributes()
        {
            DicAttributes.Clear();
        }

        public static void AddAttribute(string sKey, string sValue)
        {
            RemoveAttribute(sKey);
            DicAttributes.Add(sKey, sValue);
        }

        public static void SubmitResults()
        {
            // The "Action" attribute is overwritten on each request, so it reflects the latest
            // call.
            AddAttribute("Action", "Submit Results");
            UpdateClient.CheckForUpdatesEx(AppInstallData);
        }

        public static bool GetFeeds()
        {
            Status.Debug("Ledger Migration Tool (beta)", "Checking for Feeds...");
            AddAttribute("Action", "Feed Check");

            // Feeds are requested from a fixed starting point, and the Action attribute set just
            // above goes out with the request.
            ICheckForUpdateResponse response = UpdateClient.CheckForUpdatesExWithFeeds(AppInstallData, new DateTime(2013, 1, 1));

            // Element count from the array bounds, so arrays that are not zero-based are counted
            // correctly.
            int iFeedCount = response.Feeds.GetUpperBound(0) - response.Feeds.GetLowerBound(0) + 1;
            Status.Debug("Ledger Migration Tool (beta)", "" + iFeedCount + " Feed items found");

            if (iFeedCount > 0)
            {
                for (int i = 0; i <= iFeedCount - 1; i++)
                {
                    // Each feed becomes a registry value named by its key; Registry.SetValue
                    // creates the key when it does not exist.
                    Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Sage\Migration\Feeds", response.Feeds[i].Key, response.Feeds[i].Value);
                }
            }

            int iCount = response.Updates.GetUpperBound(0) - response.Updates.GetLowerBound(0) + 1;
            // True only when the response lists at least one update.
            return iCount > 0;
        }

        private static string GetLocaleName()
        {
            return CultureInfo.CurrentCulture.ToString();
        }

        private static string GetOsName(string sOverride)
        {
            // A non-empty override is returned as is and no system query runs.
            if (!string.IsNullOrEmpty(sOverride)) return sOverride;
            
            string sOSVersion = string.Empty;
            ManagementObjectSearcher searcher = new ManagementObjectSearcher("SELECT Caption FROM Win32_OperatingSystem");

            // Takes the Caption of the first operating system object; an empty string is returned
            // if the query yields none.
            foreach (ManagementObject objOs in searcher.Get())
            {
                sOSVersion = objOs["Caption"].ToString();
                break;
            }
            
            return sOSVersion;
        }

        // Private static Properties:
        private static AppInstall AppInstallData
        {
            get
            {
                // Built on every access, so each request repeats the WMI query and picks up the
                // current DicAttributes.
                AppInstall result = new AppInstall
                {
                    OS = GetOsName(""),
                    ProductId = AutoupdateProductId,
                    SerialNumber = "",
                    VersionId = AppVersion,
                    Locale = GetLocaleName()
                };
                result.addAttribute("SSDPInvoke", "Manual");

                foreach (KeyValuePair<string, string> keyValuePair in DicAttributes)
                {
                    result.addAttribute(keyValuePair.Key, keyValuePair.Value);
                }

                return result;
            }
        }
        
        private static string SageUpdateServerUrl
        {
            get
            {
                // Registry.GetValue returns the default when the value is missing and null when
                // the key is missing, and the null-coalescing covers the latter.
                string urlInRegistry = (string)Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Sage\Migration", "UpdateServerURL", "https://update.vendor.example/au/services/UpdateService") ?? "https://update.vendor.example/au/services/UpdateService";
                return urlInRegistry;
            }
        }

        private static string AppVersion
        {
            get { return Application.ProductVersion; }
        }

        public static bool UsingStagingServer
        {
            // Case-sensitive substring test on the resolved server address.
            get { return SageUpdateServerUrl.Contains("staging"); }
        }

        public static string GetSubmissionKey(string sCompanySerialNum, string sCompanyGUID)
        {
            // Example: serial "1234" with a braced GUID gives "SX-SN:00001234|" followed by the
            // GUID without braces.
            var sCompanySerialPadded = sCompanySerialNum.PadLeft(8, '0');
            var sCompanyIdFormatted = sCompanyGUID.Replace("{", "").Replace("}", "");
            return "SX-SN:" + sCompanySerialPadded + SubmissionSep + sCompanyIdFormatted;
        }

        public static string GetSubmissionValue(string sResult, bool bEndOfYear, bool bFirstMigration, int numExportWarnings, int numExportErrors, string migrationtype, string exportassybuildnumber, string importassybuildnumber, string sErrorDescription)
        {
            // Fields are joined with "|" in this fixed order; counts are upper-case hex padded
            // left with spaces to four characters, so 26 warnings becomes "  1A".
            string[] array =
            {
                SubmissionVersionNum,
                sResult,
                "N",
                (bFirstMigration == true) ? "F" : "S",
                numExportWarnings.ToString("X").PadLeft(4),
                numExportErrors.ToString("X").PadLeft(4),
                migrationtype,
                exportassybuildnumber,
                importassybuildnumber,
                DateTime.Now.ToString("yyyy-MM-dd"),
                sErrorDescription
            };
            return String.Join(SubmissionSep, array);
        }

        public static string GetSubmissionResult(int lErrorCount, int lWarningCount)
        {
            // Errors take precedence over warnings: 0 errors and 2 warnings gives "WARN", 0 and 0
            // gives "PASS".
            if (lErrorCount > 0)
            {
                return "FAIL";
            }
            return lWarningCount > 0 ? "WARN" : "PASS";
        }
    }
}
