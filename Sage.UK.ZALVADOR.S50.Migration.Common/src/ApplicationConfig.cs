/*
 * Reads feature switches from the application's appSettings and combines each with whether a
 * debugger is attached. Switches written as "!InDevMode || setting" are always on outside the
 * debugger and follow the setting inside it, while "InDevMode && setting" switches are on only
 * under the debugger with the setting true. Every switch reads config on each call through
 * GetBoolSetting, and ProcessException uses MuteRuntimeErrors to decide whether to rethrow.
 */
using System;
using System.Diagnostics;
using System.Configuration;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Important note: there are some settings whose value are read from 
    /// registry entries at app startup, rather than from config - this is
    /// NOT handled by code in this class.
    /// </summary>
    public static class ApplicationConfig
    {
        // FIXED COMPANY PATH
        private const string FixedSageCompanyPath = @"C:\ProgramData\Sage\Accounts\2014\COMPANY.001";

        // FIXED SOURCE PATH
        private const string FixedSourceCompanyPath = @"C:\Documents and Settings\All Users\Application Data\TAS\TASBooks\DEMO1\Accounts";

        /// <summary>
        /// Dev mode means only that a debugger is attached to the process.
        /// </summary>
        public static bool InDevMode => Debugger.IsAttached;

        public static bool EncryptXML()
        {
            return !InDevMode || GetBoolSetting("EncryptXML");
        }

        public static bool ProfilingEnabled()
        {
            return InDevMode && GetBoolSetting("TestingImportExportTimings");
        }

        public static bool MuteRuntimeErrors()
        {
            // Runtime errors are muted only when the setting is true and no debugger is attached.
            if (GetBoolSetting("AllowIgnoreOfRuntimeErrors"))
            {
                if (!InDevMode)
                {
                    // Otherwise we wouldn't know of them in test.
                    return true;
                }                
            }
            return false;
        }

        public static bool SkipDateTimeStamp()
        {
            // && binds before ||, so any run inside NUnit skips the stamp regardless of debugger
            // or setting.
            return InDevMode && GetBoolSetting("SkipDateTimeStamp") || UnitTestDetector.IsRunningFromNUnit;
        }

        public static bool SkipCodeChangeWarnings()
        {
            return InDevMode && GetBoolSetting("SkipCodeChangeWarnings");
        }

        public static bool IncludeExportStage()
        {
            return !InDevMode || GetBoolSetting("DebugIncludeExport");
        }

        public static bool IncludeLayoutCopyStage()
        {
            return !InDevMode || GetBoolSetting("DebugCopyLayoutsEtc");
        }

        /// <summary>
        /// Whether to skip UI - only for Devmode and if setting is true!!
        /// </summary>
        public static bool SkipUI()
        {
            return InDevMode && GetBoolSetting("DebugSkipUI");
        }

        /// <summary>
        /// Whether to show migrated items - only for Devmode and if setting is true!!
        /// </summary>
        public static bool ShowMigrated()
        {
            return InDevMode && GetBoolSetting("ShowMigrated");
        }
        public static bool LaunchAppOnExeValue()
        {
            return !InDevMode || GetBoolSetting("LaunchAppOnExeValue");
        }
        
        public static bool VerifyCredentials()
        {
            return !InDevMode || GetBoolSetting("VerifyCredentials");
        }
        
        public static bool PerformPreMigrationScan()
        {
            return !InDevMode || GetBoolSetting("PerformPreMigrationScan");
        }
        
        public static bool MappingsConfirmed()
        {
            return InDevMode && GetBoolSetting("MappingsConfirmed");
        }

        public static bool IncludeCompanyCreationStage()
        {
            return !InDevMode || GetBoolSetting("DebugCreateNewCompany");
        }

        public static bool SkipAutoUpdateCheck()
        {
            return InDevMode && GetBoolSetting("DebugSkipAutoUpdateCheck");
        }

        public static string FixedDestinationPath()
        {
            return FixedSageCompanyPath;
        }

        public static string FixedSourcePath()
        {
            return FixedSourceCompanyPath;
        }

        public static bool GetBoolSetting(string tag)
        {
            // A missing key gives null and so false; text other than "true" or "false" in any case
            // makes Convert.ToBoolean throw FormatException.
            return Convert.ToBoolean(ConfigurationManager.AppSettings[tag]);
        }

        public static string GetStringSetting(string tag)
        {
            return ConfigurationManager.AppSettings[tag];
        }

        public static void ProcessException(object sender, Exception ex)
        {
            // The exception is always logged first, then rethrown unless runtime errors are muted.
            Status.Debug(sender, ex);

            if (!MuteRuntimeErrors())
            {
                throw (ex);
            }
        }
    }
}
