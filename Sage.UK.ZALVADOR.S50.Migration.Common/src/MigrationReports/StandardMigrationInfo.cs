/*
 * Writes a migration summary to the shared Status report, with each line built from a localized
 * resource format string. Lines naming the exporter and the assembly file version go to the
 * Exporter area. Company lines go to the Company area and draw on the source plugin's
 * CompanySummary and on SageMigration's static company settings.
 */
using System;
using System.Text;
using System.Reflection;
using System.Diagnostics;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.MigrationReports
{
    public class StandardMigrationInfo
    {
        public string TargetName { get; set; }
        public void AddToStatus(ISourcePlugin _sourcePlugin)
        {
            // GetExecutingAssembly returns the assembly containing this class, so the version
            // shown is this library's file version, not the plugin's.
            FileVersionInfo versionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location);
            string dataPath = _sourcePlugin.CompanySummary.DatabasePath;

            string sourceNameAndTargetName = null;
            // With an empty or null TargetName, this combined text stays null and the Exporter
            // name line shows the plugin name alone.
            if (!String.IsNullOrEmpty(TargetName))
            {
                sourceNameAndTargetName = String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationTool_FromSource"),
                    _sourcePlugin.Properties.PluginName);

                // The result joins the from and to phrases with one space, for example the
                // formatted source text, then a space, then the formatted target text.
                sourceNameAndTargetName += " " + String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationTool_ToTarget"), 
                    TargetName);
            }
            //Exporter
            Status.AddText(StatusArea.Exporter, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_Name"), 
                    String.IsNullOrEmpty(TargetName) ? _sourcePlugin.Properties.PluginName : sourceNameAndTargetName));
            Status.AddText(StatusArea.Exporter, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_Version"), 
                    versionInfo.FileVersion));
            //Company
            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_CompanyName"), 
                    _sourcePlugin.CompanySummary.CompanyName));

            // The identifier line is written only when the summary has one, so it can be absent
            // from the report.
            if (!String.IsNullOrEmpty(_sourcePlugin.CompanySummary.CompanyIdentifier))
                Status.AddText(StatusArea.Company, 
                    String.Format(
                        Common.Resources.ResourceUtil.GetString("MigrationInfo_CompanyIdentifier"), 
                        _sourcePlugin.CompanySummary.CompanyIdentifier));

            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_DataPath"), 
                    dataPath));
            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_CountryCode"),
                    SageMigration.CompanyISOCountry));
            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_Currency"), 
                    SageMigration.CompanyISOBaseCurrency));
            // The month is passed to GetMonthName plus one, so CompanyFinYearMonth is treated as
            // zero-based: a stored 0 gives the first month name.
            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_FinancialYear"), 
                    GetMonthName(SageMigration.CompanyFinYearMonth + 1), 
                    SageMigration.CompanyFinYearYear));

            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_SourceDataVersion"), 
                    _sourcePlugin.CompanySummary.CompanyVersion));

            // Date and time use the current culture's short patterns, and DateTime.Now is read
            // separately for each line.
            Status.AddText(StatusArea.Company, 
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_Date"),
                    DateTime.Now.ToShortDateString()));
            Status.AddText(StatusArea.Company,
                String.Format(
                    Common.Resources.ResourceUtil.GetString("MigrationInfo_Time"),
                    DateTime.Now.ToShortTimeString()));
        }

        /// <summary>
        /// A new DateTimeFormatInfo is culture-independent, so names come out in invariant
        /// (English) form whatever the current culture. Numbers outside 1 to 13 make GetMonthName
        /// throw ArgumentOutOfRangeException.
        /// </summary>
        private string GetMonthName(int monthNumber)
        {
            DateTimeFormatInfo dateTimeFormatInfo = new DateTimeFormatInfo();
            return dateTimeFormatInfo.GetMonthName(monthNumber);
        }
    }
}
