/*
 * Contract for export plugins, built on IPluginProperties: it supplies data providers per
 * MapperType, company settings and a company list, builds and serialises the XML export, validates
 * the chosen source and options, and exposes company details, credentials, default VAT rates and
 * report summary data.
 */
using System.Collections.Generic;
using System.Xml;
using System.Xml.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    /// <summary>
    /// Interface that must be implemented by all export plugins.
    /// Migration Wizard PUBLICLY exposed functionality should be added here as per development requirements.
    /// </summary>
    public interface IExportPlugin : IPluginProperties
        {
        IEntityProvider GetDataProvider(MapperType type);
        ICompanySettingsProvider GetCompanySettings();
        IEnumerable<CompanyInfo> GetCompanies();
        /// <summary>
        /// useYtdValues is passed to both the string and the XmlDocument builders, and ExportToDisk
        /// then takes an XmlDocument.
        /// </summary>
        string GetXmlString(bool useYtdValues);
        XmlDocument CreateXml(bool useYtdValues);
        bool ExportToDisk(XmlDocument docMapping);
        XmlDocument SerializeDoc(object objDoc);
        XDocument PrepareMapping();
        /// <summary>
        /// MappingSource and MappingResult each take an IExportPlugin argument, and that argument
        /// may be this same plugin.
        /// </summary>
        XDocument MappingSource(IExportPlugin exportPlugin);
        XmlDocument MappingResult(IExportPlugin exportPlugin);
        Dictionary<EMappingType, IMappingInstance> UserMappings { get; set; } // provide user mapping choices to export
        string DatabasePath { get; set; }
        string DatabaseFile { get; set; }
        string DataSourceName { get; }
        string AssemblyVersion { get; }
        string BackupFile { get; set; }
        string SoftwareRef { get; }
        bool MarkAsMigrated();
        bool MultipleCompanies { get; }
        bool GetCompany();
        bool PostCompanySelectionScan();
        /// <summary>
        /// The password defaults to null, so callers without a password can leave it out.
        /// </summary>
        bool ValidSource(EPages currentPage, string source, string password = null);
        /// <summary>
        /// Returns a ValidationIssueReturnValue rather than a bool.
        /// </summary>
        ValidationIssueReturnValue ValidateOptions();
        bool PreMigrationScan();
        string XmlExportFilename { get; set; }
        string GetAppPath();
        bool IsAppInstalled();
        bool IsAppVerAppropriate();
        string UserName { get; set; }
        string Password { get; set; }
        string CompanyName { get; set; }
        string CompanyGUID { get; set; }
        string CompanyVer { get; set; }
        string CompanyAddress { get; set; }
        int CompanyId { get; set; }
        bool CompanyHasMultipleDepartments { get; }
        IMappingInstance MappingInstance(EMappingType type);
        /// <summary>
        /// The four VAT rate properties are read-only ints.
        /// </summary>
        int DefOScopeVATRate { get; }
        int DefReverseChargeVATRateStd { get; }
        int DefReverseChargeVATRateLow { get; }
        int FlatRateVATRate { get; }
        /// <summary>
        /// The estimate is returned as a double.
        /// </summary>
        double EstDiskSpaceRequired();
        IPluginReportSummary ReportSummaryInfo { get; }
        /// <summary>
        /// Close is declared directly rather than through IDisposable, so this interface cannot be
        /// used in a using statement.
        /// </summary>
        void Close();
        }
    }
