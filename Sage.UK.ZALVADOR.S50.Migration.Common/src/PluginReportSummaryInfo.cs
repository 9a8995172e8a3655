/*
 * Carries the software reference, the plugin short and full names, and the company name, all set
 * once by the constructor. MigrationReport uses CompanyName in the file name and PluginShortName
 * in its code headings.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class PluginReportSummaryInfo : IPluginReportSummary
    {
        public string SoftwareRef { get; private set; }

        public string PluginShortName { get; private set; }

        public string PluginName { get; private set; }

        public string CompanyName { get; private set; }

        public PluginReportSummaryInfo(string softwareRef, string pluginShortName, string pluginName, string companyName)
        {
            SoftwareRef = softwareRef;
            PluginShortName = pluginShortName;
            PluginName = pluginName;
            CompanyName = companyName;
        }
    }
}
