/*
 * Decides whether verbose mode is on. It is on when a debugger is attached, or when the first
 * command-line argument is "D" and the machine's domain matches a fixed name. The check runs again
 * on every read of Verbose.
 */
using System;
using System.Net.NetworkInformation;

namespace Sage.Migration.Convert.Common
{
    public sealed class DebugHelper
    {
        public static bool Verbose
        {
            get { return IsInDebugMode(); }
        }

        private static bool IsInDebugMode()
        {
            if (System.Diagnostics.Debugger.IsAttached)
            {
                return true; //Visual studio
            }

            // Element 0 is the program path, so args[1] is the first real argument. The comparison
            // is case-sensitive.
            string[] args = Environment.GetCommandLineArgs();
            if (args != null && args.Length > 1)
            {
                string domain = GetDomainName();
                return (args[1] == "D" && domain == "corp.internal.example");
            }
            return false;
        }

        private static string GetDomainName()
        {
            return IPGlobalProperties.GetIPGlobalProperties().DomainName;
        }
    }
}
