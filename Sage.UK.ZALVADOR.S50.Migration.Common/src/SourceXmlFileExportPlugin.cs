using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Plugin to allow Xml File as an import source for migration.
    /// All methods to do with SourceDataAccess are immaterial for this type of plugin
    /// </summary>
    public class SourceXmlFileExportPlugin : BExportPlugin, IExportPlugin, IPluginProperties
    {
        #region IExportPlugin containing previously constant properties

        /// <summary>
        /// Has no value until it is set within this class; the setter is private.
        /// </summary>
        public string PluginIdentifier { get; private set; }
        public string PluginShortName { get { return "XmlImport"; } }
        public string PluginName { get { return "XmlImport"; } }

        #endregion

        #region IExportPlugin Members

        public IEntityProvider GetDataProvider(MapperType type)
        {
            return null;
        }

        public ICompanySettingsProvider GetCompanySettings()
        {
            return null;
        }

        public IEnumerable<CompanyInfo> GetCompanies()
        {
            return null;
        }

        public string GetXmlString(bool useYtdValues)
        {
            return string.Empty;
        }

        /// <summary>
        /// Creates the Xml document
        /// </summary>
        /// <param name="useYtdValues"></param>
        /// <returns>Null as not applicable</returns>
        public XmlDocument CreateXml(bool useYtdValues)
        {
            return null;
        }

        /// <summary>
        /// Export the given Xml document to file
        /// </summary>
        /// <param name="docMapping"></param>
        /// <returns>Always true as not used for this plugin</returns>
        public bool ExportToDisk(XmlDocument docMapping)
        {
            return true;
        }

        #endregion

        #region ISerializer, Mapping

        /// <summary>
        /// No need to Serialize this document for this plugin
        /// </summary>
        /// <param name="objDoc"></param>
        /// <returns>Always null</returns>
        public XmlDocument SerializeDoc(Object objDoc)
        {
            return null;
        }

        public XDocument PrepareMapping()
        {
            return null;
        }
        #endregion

        #region IExportPlugin No Implementation

        public int GetNextPage(int currentpage)
        {
            return 0;
        }

        public int GetPreviousPage(int currentpage)
        {
            return 0;
        }

        /// <summary>
        /// Does not use a path. Not Applicable
        /// </summary>
        public string DatabasePath { get; set; }

        ///<summary>
        /// Database file that .net should attempt to connect with. Not Applicable
        ///</summary>
        public string DatabaseFile { get; set; }

        ///<summary>
        /// Data Source Name - no need for Xml file
        ///</summary>
        public string DataSourceName { get { return string.Empty; } }

        /// <summary>
        /// BackupFile - Not required for Xml import plugin
        /// </summary>
        public string BackupFile { get; set; }

        /// <summary>
        /// Software Ref - not applicable for xml
        /// </summary>
        public string SoftwareRef { get { return string.Empty; } }

        public bool MarkAsMigrated()
        {
            return false;
        }

        /// <summary>
        /// This source never offers more than one company.
        /// </summary>
        public bool MultipleCompanies { get { return false; } }

        /// <summary>
        /// Get Companies - not used but must return true so code doesnt stop;
        /// </summary>
        /// <returns>True</returns>
        public bool GetCompany()
        {
            // Must return true so the migration keeps going.
            return true;
        }

        public bool PostCompanySelectionScan()
        {
            return true;
        }

        /// <summary>
        /// Validation of source file - not used for Xml plugin
        /// </summary>
        /// <returns>True</returns>
        public bool ValidSource(EPages currentPage, string source, string password = null)
        {
            return true;
        }

        public ValidationIssueReturnValue ValidateOptions()
        {
            return ValidationIssueReturnValue.Continue;
        }

        /// <summary>
        /// PreMigration Scan - not used in Xml import
        /// </summary>
        /// <returns>True</returns>
        public bool PreMigrationScan()
        {
            return true;
        }
        #endregion

        public string XmlExportFilename { get; set; }

        /// <summary>
        /// No Source PC - not applicable
        /// </summary>
        /// <returns>Empty string</returns>
        public string GetAppPath()
        {
            return string.Empty;
        }

        /// <summary>
        /// Not checking to see if application is installed - not applicable
        /// </summary>
        /// <returns>True</returns>
        public bool IsAppInstalled()
        {
            return true;
        }

        ///<summary>
        /// No need for a version - not applicable
        ///</summary>
        public string AppropriateVer { get { return string.Empty; } }

        /// <summary>
        /// No need to check version - not applicable
        /// </summary>
        /// <returns>True</returns>
        public bool IsAppVerAppropriate()
        {
            return true;
        }

        /// <summary>
        /// UserName - Not required for Xml import plugin
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// Password - Not required for Xml import plugin
        /// </summary>
        public string Password { get; set; }

        /// <summary>
        /// Gets or sets the name of the company in the source product
        /// </summary>
        public string CompanyName { get; set; }

        /// <summary>
        /// Gets or sets the guid of the company in the source product.
        /// </summary>
        public string CompanyGUID { get; set; }

        /// <summary>
        /// Gets or sets the version of the company in the source product
        /// </summary>
        public string CompanyVer { get; set; }

        /// <summary>
        /// Gets or sets the Address of the company
        /// </summary>
        public string CompanyAddress { get; set; }

        /// <summary>
        /// Gets or sets the Id of the company
        /// </summary>
        public int CompanyId { get; set; }

        public bool CompanyHasMultipleDepartments
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns an object representing the settings for a stage of the data mapping process
        /// </summary>
        /// <param name="type"></param>
        /// <returns></returns>
        public IMappingInstance MappingInstance(EMappingType type)
        {
            return null;
        }

        public int DefOScopeVATRate { get { return 0; } }
        public int DefReverseChargeVATRateStd { get { return 0; } }
        public int DefReverseChargeVATRateLow { get { return 0; } }
        public int FlatRateVATRate { get { return 0; } }

        /// <summary>
        /// Return 0 as not applicable to this plugin
        /// </summary>
        public double EstDiskSpaceRequired()
        {
            return 0.0;
        }

        public IPluginReportSummary ReportSummaryInfo
        {
            // Returns a new summary object with every field empty on each read.
            get { return new PluginReportSummaryInfo(string.Empty, string.Empty, string.Empty, string.Empty); }
        }

        public void Close()
        {
        }
    }
}
