/*
 * Sage 50 Canadian source plugin for the migration wizard. It reads the chosen company and options
 * from the wizard pages, runs a chain of entity exporters into one XML file, and answers the
 * wizard's questions about the source. Export is the entry point: it stores the progress sink and
 * cancellation source, reads the page models, rebuilds the Ninject kernel with the database path
 * and mapping document, then calls ExportToDisk. ExportToDisk resolves an ExportXMLHelper, points
 * IExportWriter at its writer, and writes the header, the entities and the footer before saving to
 * XmlExportFilename. ExportEntities runs the exporters in order through DoExportOf, which checks
 * for cancellation before each one; a static update check runs on first construction, and
 * PluginSelectionScan reports its result.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using Ninject;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard;

/// <summary>
/// Exporter for Sage 50 accounting CA .
/// </summary>
namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class ExportPluginCA : BExportPlugin, IExportPlugin, IPluginProperties, ISourcePlugin, IPlugin
    {
        /// <summary>
        /// Set by Export; DoExportOf reads it before every exporter, so it must be assigned before
        /// ExportToDisk runs.
        /// </summary>
        protected CancellationTokenSource _cancellationToken;
        /// <summary>
        /// Progress sink passed in by Export; ExportEntities, UpdateStatus and ExportToDisk call
        /// it, so it is null until Export has run.
        /// </summary>
        protected IUpdateProgress _migrationProgress;

        /// <summary>
        /// Upper bound for the progress bar, set by ExportEntities; UpdateStatus clamps the
        /// displayed step to this value.
        /// </summary>
        protected double _numExportSteps;
        /// <summary>
        /// Counts UpdateStatus calls in the current run; ExportEntities resets it to 0, and it
        /// keeps growing after the clamp is reached.
        /// </summary>
        protected double _currentExportStep;
        /// <summary>
        /// Copied into EntityProviderFactory.ActiveAccounts on every GetDataProvider call.
        /// </summary>
        public bool ActiveAccountsOnly { get; set; }

        /// <summary>
        /// Static, so it is shared by every instance: the first CheckUpdates call clears it, and
        /// later instances skip the web request.
        /// </summary>
        private static bool m_checkUpdates = true;
        /// <summary>
        /// Latest version string returned by the update service; PluginSelectionScan empties it
        /// after warning, so the warning appears only once.
        /// </summary>
        private static string m_version = String.Empty;

        public ExportPluginCA()
        {
            CheckUpdates();
        }
        #region Properties

        public string DatabasePath { get; set; }

        public string DatabaseFile { get; set; }

        public string DataSourceName
        {
            get { return "*.*"; }
        }

        public string BackupFile
        {
            get
            {
                return "BackupFile";
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        public string SoftwareRef
        {
            get { return "SoftwareRef"; }
        }

        public bool MultipleCompanies
        {
            get { return false; }
        }

        public string XmlExportFilename { get; set; }

        public string UserName { get; set; }

        public string Password { get; set; }

        public string CompanyName { get; set; }

        public string CompanyGUID { get; set; }

        public string CompanyVer { get; set; }

        public string CompanyAddress { get; set; }

        public int CompanyId { get; set; }

        public bool CompanyHasMultipleDepartments
        {
            get { return false; }
        }

        public int DefOScopeVATRate
        {
            get { return 0; }
        }

        public int DefReverseChargeVATRateStd
        {
            get { return 0; }
        }

        public int DefReverseChargeVATRateLow
        {
            get { return 0; }
        }
        public int FlatRateVATRate
        {
            get { return 0; }
        }

        /// <summary>
        /// Short name of the plugin ( e.g. S50 for Sage 50 Canadian Accounting )
        /// </summary>
        public string PluginShortName
        {
            get { return ResourceUtil.GetString("PluginShortName_Sage50"); }
        }

        /// <summary>
        /// Full name of the plugin ( e.g. "Sage 50 Canadian Accounting" )
        /// </summary>
        public string PluginName
        {
            get { return ResourceUtil.GetString("PluginFullName_Sage50"); }
        }

        /// <summary>
        /// ReportSummaryInfo, CompanySummary and Properties build a new object on each read, so
        /// they reflect the current values, such as the CompanyName that Export sets.
        /// </summary>
        public IPluginReportSummary ReportSummaryInfo
        {
            get { return new PluginReportSummaryInfo(SoftwareRef, PluginShortName, PluginName, CompanyName); }
        }

        /// <summary>
        /// Which plugin is providing the source data.
        /// </summary>
        public string PluginIdentifier
        {
            get
            {
                return "Sage50CA";
            }
        }

        public ICompanySummaryInfo CompanySummary
        {
            get
            {
                return new CompanySummaryInfo(CompanyName, CompanyGUID, CompanyVer, DatabasePath);
            }
        }

        public IPluginProperties Properties
        {
            get
            {
                return new PluginProperties(AssemblyBuildNumber, PluginIdentifier, PluginName, PluginShortName);
            }
        }

        /// <summary>
        /// Gets the plugin update information
        /// 
        /// </summary>
        public List<string> PluginSelectionScan
        {
            get
            {
                // Both Connection Manager assemblies must be in the GAC; if either one is missing,
                // the scan returns only the not-installed message and skips the version check.
                if (GacUtil.IsAssemblyInGAC("Simply.ConnectionManagerService") && GacUtil.IsAssemblyInGAC("Simply.ConnectionManagerServiceClient"))
                {
                    // Compare version number. If newer, warn user.
                    // Pass the version data to main form to display to user.
                    if (IsNewerVersion(m_version))
                    {
                        // Built only when the service reported a version higher than this
                        // executable's file version.
                        List<string> retmessage = new List<string>();
                        retmessage.Add(ResourceUtil.GetString("VersionOutOfDate_Warn"));
                        // Once the shared version is empty, IsNewerVersion returns false on later
                        // reads, so later scans fall through to null.
                        m_version = ""; // one time
                        return retmessage;
                    }
                }
                else
                {
                    return new List<string>() { ResourceUtil.GetString("ConnectionManager_Not_Installed") };
                }
                // Null means there is nothing to report: the components are present and either no
                // newer version exists or its warning was already shown.
                return null;
            }
        }

        #endregion

        #region IExportPlugin Members

        public void Close()
        {
            DatabaseUtil dbUtil = new DatabaseUtil();
            dbUtil.Disconnect();
        }

        public XmlDocument CreateXml(bool useYtdValues)
        {

            return null;
        }

        public double EstDiskSpaceRequired()
        {
            return 0;
        }

        /// <summary>
        /// Returns true only when the header, the exporters, the footer and the save all complete;
        /// a cancel returns false after updating the status, and any other exception is logged and
        /// leaves the result false.
        /// </summary>
        public bool ExportToDisk(XmlDocument docMapping = null)
        {
            bool succeeded = false;

            Profiling.Begin("ExportToDisk");
            try
            {
                string xmlFilename = XmlExportFilename;

                ProgressReporter.Start(0, 1, "Starting Migration");
                ProgressReporter.ReportProgress(string.Format(Sage.UK.ZALVADOR.S50.Migration.Common.Properties.Resources.ProgStartPrescan, PluginShortName));

                // Each run stamps a fresh GUID into the shared SageMigration state, so two exports
                // of the same company get different GUIDs.
                SageMigration.CompanyGUID = Guid.NewGuid().ToString();
                SageMigration.CompanySerial = "1.0.0.0";

                ProgressReporter.Start(0, 100, "Starting Migration Process");
                ProgressReporter.ReportProgress(string.Format(Sage.UK.ZALVADOR.S50.Migration.Common.Properties.Resources.ProgStartPrescan, PluginShortName));


                // The helper is disposed when this block exits, including the early return after a
                // failed exporter; on that path WriteFooter and SaveContent never run and no file
                // is saved.
                using (var middleGround = IoC.Kernel.Get<ExportXMLHelper>())
                {

                    // After this rebind, anything that resolves IExportWriter from the kernel gets
                    // this helper's writer. It must come before ExportEntities, and it changes the
                    // kernel that Export built.
                    IoC.Kernel.Rebind<IExportWriter>().ToMethod((context) => middleGround.Writer);

                    middleGround.WriteHeader();

                    if (!ExportEntities())
                        return false;

                    middleGround.WriteFooter(this);

                    middleGround.SaveContent(xmlFilename);
                }

                _migrationProgress.FinishProgress(ResourceUtil.GetString("MigrationProgressPage_Complete"));

                succeeded = true;

                ProgressReporter.Finish(true);

            }
            catch (OperationCanceledException oce)
            {
                // DoExportOf throws OperationCanceledException when the token is set; catching it
                // here ends the export with false instead of an error report.
                Status.Info(StatusArea.Export, oce.Message, 0);

                Status.Update(0, ResourceUtil.GetString("Progress_ExportCancel"), "");

                Status.ProgressReporter.Finish(false);
                return false;
            }
            catch (Exception ex)
            {

                // Any other failure, from the exporters, the helper or the save, is logged here,
                // and control falls through to return the result, which is still false.
                Status.Error(StatusArea.Export, string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(MessageBrief.ExportException), (this == null) ? "Exporting" : this.ToString()), ex, (int)MessageBrief.ExportException);

                ProgressReporter.Finish(false);
            }
            finally
            {
                Profiling.End("ExportToDisk");
            }

            // Reached after a successful run or after a logged exception; the cancel path returns
            // earlier.
            return succeeded;
        }

        public IEnumerable<CompanyInfo> GetCompanies()
        {
            // Looks for companies under the current user's Personal (Documents) folder.
            return Utility.GetCompanies(Environment.GetFolderPath(Environment.SpecialFolder.Personal));
        }

        public bool GetCompany()
        {
            return true;
        }

        public ICompanySettingsProvider GetCompanySettings()
        {
            // Uses DatabasePath, which Export sets from the company selection page.
            return EntityProviderFactory.GetCompanySettingsProvider(DatabasePath);
        }

        public bool IsAppInstalled()
        {
            return true;
        }

        public bool IsAppVerAppropriate()
        {
            return true;
        }

        public IMappingInstance MappingInstance(EMappingType type)
        {
            // Mapping definitions are looked up in this plugin's own assembly, and a new factory
            // is built on every call.
            var mappingReader = new MappingFactory(System.Reflection.Assembly.GetExecutingAssembly());
            return mappingReader.CreateInstance(type);
        }

        public bool MarkAsMigrated()
        {
            return false;
        }

        public bool PostCompanySelectionScan()
        {
            // Replaces the shared kernel with a default registration. Export later replaces it
            // again with one that carries the database path and mappings, so bindings made on this
            // kernel do not carry over.
            IoC.Kernel = new StandardKernel(new RegisterIoC());

            return true;
        }

        public bool PreMigrationScan()
        {
            return true;
        }

        public XDocument PrepareMapping()
        {
            // Clear out any existng mappings so that the list dialogs are empty when the user launches the view.
            //
            for (EMappingType type = EMappingType.NominalAccount; type < EMappingType.LastMappingItem; type++)
            {
                // Walks the enum values from NominalAccount up to, but not including,
                // LastMappingItem, relying on the enum's declared order.
                this.MappingInstance(type).ClearMappings();
            }

            if (this.UserMappings != null)
            {
                // Emptying UserMappings first means each call rebuilds the set from only the three
                // types below.
                this.UserMappings.Clear();
            }

            // SetupUserMapping copies the current DatabasePath into each mapping, so that path
            // should be set before this runs.
            SetupUserMapping(EMappingType.NominalAccount);
            SetupUserMapping(EMappingType.Department);
            SetupUserMapping(EMappingType.TaxRates);

            return MappingSource(this);
        }

     

        public ValidationIssueReturnValue ValidateOptions()
        {
           throw new NotImplementedException();
        }

        public bool ValidSource(EPages currentPage, string source, string password = null)
        {
            return true;
        }

        public string GetXmlString(bool useYtdValues)
        {
            return base.GetXmlString(useYtdValues);
        }

        public XmlDocument SerializeDoc(object objDoc)
        {
            return base.SerializeDoc(objDoc);
        }

        public string GetAppPath()
        {
            return base.GetAppPath();
        }
        #endregion


        public void CheckUpdates()
        {
            // m_version keeps whatever the service returns; a null or empty result makes
            // IsNewerVersion report that no update exists.
            if (m_checkUpdates)
            {
                m_version = new WebServiceHandler().MigrationToolUpdateCheck();
                m_checkUpdates = false;
            }
        }


        protected void UpdateStatus(string exporterName)
        {
            // The counter is incremented before clamping. With 19 steps, the 19th call shows 19,
            // and the 20th call raises the counter to 20, but Math.Min still shows 19; the label
            // changes on every call.
            int currentStep = (int)Math.Min( ++this._currentExportStep, this._numExportSteps );
            this._migrationProgress.UpdateLabel(exporterName);
            this._migrationProgress.SetProgress(currentStep);
        }

        private void SetupUserMapping(EMappingType type)
        {
            // Adds the instance first, then calls Init with this plugin and assigns DataPath;
            // later lookups through UserMappings[type] return this configured entry.
            UserMappings.Add(type, MappingInstance(type));
            UserMappings[type].Init(this);
            UserMappings[type].DataPath = this.DatabasePath;
        }

        private bool ExportEntities()
        {
            // This must equal the most steps the longer branch can take. It has 23 exporters
            // against 19, so the counter saturates, and the PELRERA branch shows only 1 of 19.
            _numExportSteps = 19;
            _migrationProgress.SetNumberOfSteps((int)_numExportSteps);
            // Reset on each run, so a second export starts the bar again from zero.
            _currentExportStep = 0;
            // Starts false. Each stage below runs only while the result is true, and the first
            // exporter that returns false ends the chain with false.
            bool result = false;

            // PELRERA as the destination exports employees only; any other destination runs the full
            // chain.
            if (ResourceUtil.GetString("PluginShortName_PELRERA").Equals(SageMigration.DestinationProductName))
            {
                UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Employee"));
                result = DoExportOf<ExportEmployees>();
            }
            else
            {
                // Company info runs first on this branch, and each later stage depends on the one
                // before it having returned true.
                UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_CompanyInfo"));
                result = DoExportOf<ExportCompany>();

                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Globals"));
                    result = DoExportOf<ExportGlobals>();
                }

                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PriceList"));
                    result = DoExportOf<ExportPriceList>();
                }

                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Accounts"));
                    result = DoExportOf<ExportNominalAccounts>();
                }

                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Journals"));
                    result = DoExportOf<ExportJournals>();
                }

                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_TaxRates"));
                    result = DoExportOf<ExportTaxRates>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Inventory"));
                    result = DoExportOf<ExportInventory>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Contacts"));
                    result = DoExportOf<ExportContacts>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_SalesOrderPrepayments"));
                    result = DoExportOf<ExportSalesOrderPrepayment>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseOrderPrepayments"));
                    result = DoExportOf<ExportPurchaseOrderPrepayment>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_SalesInvoices"));
                    result = DoExportOf<ExportSalesInvoice>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseInvoices"));
                    result = DoExportOf<ExportPurchaseInvoice>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_SalesCreditNotes"));
                    result = DoExportOf<ExportSalesCreditNotes>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_SalesDebitNotes"));
                    result = DoExportOf<ExportSalesDebitNotes>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseCreditNotes"));
                    result = DoExportOf<ExportPurchaseCreditNotes>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseDebitNotes"));
                    result = DoExportOf<ExportPurchaseDebitNotes>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseDebitNotes"));
                    result = DoExportOf<ExportSalesDeliveryOrders>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchaseDebitNotes"));
                    result = DoExportOf<ExportPurchaseGoodsReceivedNotes>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_SalesReceipt"));
                    result = DoExportOf<ExportSalesReceipt>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_PurchasePayment"));
                    result = DoExportOf<ExportPurchasePayment>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Remittance"));
                    result = DoExportOf<ExportRemittance>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_OtherPayments"));
                    result = DoExportOf<ExportOtherPayments>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_Project"));
                    result = DoExportOf<ExportProject>();
                }
                if (result)
                {
                    UpdateStatus(ResourceUtil.GetString("MigrationProgressPage_TaxProfile"));
                    // By this last stage the counter has held the bar at its maximum since
                    // PurchasePayment, the 20th stage.
                    result = DoExportOf<ExportTaxProfile>();
                }
            }
            return result;
        }
        /// <summary>
        /// Checks the cancellation source set by Export before handing off to the base exporter, so
        /// a cancel takes effect at the next DoExportOf call, between exporters.
        /// </summary>
        protected override bool DoExportOf<T>()
        {
            if (this._cancellationToken.IsCancellationRequested)
            {
                // Another thread has signalled for cancellation - most likely
                // the user hit the Cancel button on the migration progress page.
                // So we'll throw an OperationCanceledException here.
                // It will need to propagate back up through the call stack so
                // we can shutdown the migration tool properly.
                throw new OperationCanceledException();
            }

             return base.DoExportOf<T>();
        }

        #region Observer Interfaces
        public IExportPlugin AsExportPlugin()
        {
            return this;
        }

        public bool LoadCompany(IOpenSourceCompany sourceCompany)
        {
            // Does the same default kernel reset as PostCompanySelectionScan.
            IoC.Kernel = new StandardKernel(new RegisterIoC());
            return true;
        }

        public bool Export(IPageContentHandler pageContent, IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource)
        {
            // Both fields must be set before ExportToDisk, which uses the progress sink, and
            // before any DoExportOf call, which reads the token.
            _migrationProgress = updateProgress;
            _cancellationToken = cancelTokenSource;

            SelectCompanyModel selectCompanyModel = pageContent.PageContent(S50PageName.PAGE_COMPANY_SELECTION) as SelectCompanyModel;
            S50CACompanySettingsModel companySettingsModel = pageContent.PageContent(S50PageName.PAGE_SETTING1) as S50CACompanySettingsModel;

             IEnumerable<S50FileVer> s50filever = null;
            // Fills s50filever with the file-version records; CompanyVer takes the ReleaseNo of
            // the first record, or null when the sequence is empty.
            RecordsScanner.Instance.GetEntities(ref s50filever);

            // selectCompanyModel and companySettingsModel are cast with as, so a missing or
            // different page model throws NullReferenceException here.
            DatabasePath = selectCompanyModel.CompanyPath;
            CompanyName = companySettingsModel.CompanyName;
            CompanyVer = s50filever.FirstOrDefault()?.ReleaseNo;

            // Stored in the shared SageMigration state next to the CompanyGUID that ExportToDisk
            // sets.
            SageMigration.SourceProductName = PluginShortName;

            // docMap stays an empty document unless the mapping renderer has mappers, so the
            // kernel below always receives a non-null mapping document.
            XmlDocument docMap = new XmlDocument();
            if (pageContent != null)
            {
                ReadUiContents readUI = new ReadUiContents();
                readUI.ReadContents(pageContent);
                // SetValues runs after ReadContents and before MiddleGroundFilename is read; that
                // name becomes XmlExportFilename, the file ExportToDisk saves to.
                readUI.SetValues();

                XmlExportFilename = readUI.MiddleGroundFilename;

                if ( readUI.MappingModelRenderer.Mappers != null )
                {
                    docMap = readUI.MappingModelRenderer.Render();
                }
            }

            // Built after DatabasePath and docMap are final, so its registrations get the selected
            // company and mappings; ExportToDisk then resolves its ExportXMLHelper from this
            // kernel.
            IoC.Kernel = new StandardKernel(new RegisterIoC(DatabasePath, docMap, pageContent));

            return this.ExportToDisk();
        }

        public IEntityProvider GetDataProvider(MapperType type)
        {
            // The flag is set on the factory before each request, so the returned provider follows
            // ActiveAccountsOnly as it stands at this call.
            EntityProviderFactory.ActiveAccounts = ActiveAccountsOnly;
            return EntityProviderFactory.GetProvider(type);
        }

        public void OnFormClosing()
        {
            this.Close();
        }
        #endregion

        private bool IsNewerVersion(string latest)
        {
            if (!String.IsNullOrEmpty(latest))
            {
                // The path joins BaseDirectory with FriendlyName, which for the default
                // application domain is the executable's file name.
                FileVersionInfo myFileVersionInfo = FileVersionInfo.GetVersionInfo(AppDomain.CurrentDomain.BaseDirectory + AppDomain.CurrentDomain.FriendlyName);
                String currVersion = myFileVersionInfo.FileVersion;
                Version aLatestVersion = new Version(latest);
                Version aCurrVersion = new Version(currVersion);

                return (aLatestVersion > aCurrVersion);
            }
            return false;
        }
    }
}
