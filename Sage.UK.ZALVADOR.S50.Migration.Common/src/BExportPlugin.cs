/*
 * Shared steps for export plugins: resolving export entities from the IoC kernel and running them
 * in order with progress and profiling, checking VAT return, suffix and disk space settings before
 * export, and building mapping XML. AddToListToExport fills a shared list that DoListToExport
 * walks, so entities must be queued before the run and ClearListToExport called between runs. The
 * validation checks add show-stopping issues to a ValidationIssues list owned by the caller, which
 * ShowIssues then logs and displays. Mapping XML comes in two forms: a writer-built source
 * document (Setup, then Body per mapping, then Finalise) and a string-built result document
 * (Header, Body, Footer).
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using log4net;
using Ninject;
using Sage.UK.ZALVADOR.S50.Migration.Common.ExportBridge;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public abstract partial class BExportPlugin
    {
        protected ProgressReporter _progressReporter;

        /// <summary>
        /// Keyed by mapping type, so each type holds at most one mapping instance; MappingSource
        /// and MappingResult read the UserMappings of the plugin they are passed, not necessarily
        /// this one.
        /// </summary>
        private Dictionary<EMappingType, IMappingInstance> _userMappings = new Dictionary<EMappingType, IMappingInstance>();
        public Dictionary<EMappingType, IMappingInstance> UserMappings {get { return _userMappings; } set { _userMappings = value; } }

        public IProgressReporter ProgressReporter
        {
            // Created lazily on first read, so the getter never returns null.
            get { return _progressReporter ?? (_progressReporter = new ProgressReporter()); }
            // The cast means only ProgressReporter instances can be assigned; any other
            // IProgressReporter implementation throws InvalidCastException.
            set { _progressReporter = (ProgressReporter) value; }
        }

        /// <summary>
        /// Export queue in the order entities were added; DoListToExport runs them in this order.
        /// </summary>
        protected readonly List<DataEntityToExport> _dataEntitiesToExport = new List<DataEntityToExport>();
        protected void ClearListToExport()
        {
            _dataEntitiesToExport.Clear();
        }
        /// <summary>
        /// Resolves the entity when it is queued, not when it is exported, so a binding or cast
        /// failure surfaces here as a MigrationException naming the type.
        /// </summary>
        protected void AddToListToExport<T>(string StatusMessage)
        {
            string name = typeof(T).Name;
            try
            {
                // T must resolve to something implementing IExport, or the cast throws and is
                // wrapped below.
                IExport dataEntity = (IExport)IoC.Kernel.Get<T>();
                _dataEntitiesToExport.Add(new DataEntityToExport(name, StatusMessage, dataEntity));
            }
            catch (Exception ex)
            {
                throw new MigrationException(String.Format("Error in {0}: {1}", name, ex.Message));
            }
        }

        protected class DataEntityToExport
        {
            internal string Name { get; set; }

            internal string DisplayName { get; set; }

            internal IExport DataEntity { get; set; }

            public DataEntityToExport(string name, string statusMessage, IExport dataEntity)
            {
                Name = name;
                DisplayName = statusMessage;
                DataEntity = dataEntity;
            }
        }

        /// <summary>
        /// Runs every queued export in turn. The first failure is wrapped in a MigrationException
        /// and leaves the loop, so later entities are not exported.
        /// </summary>
        protected void DoListToExport(Contracts.IUpdateProgress _progress)
        {
            int i = 0;
            // The step count equals the queue length, and i is incremented before each export.
            // With three entities the progress reads 1, 2 and 3 as each export starts.
            _progress.SetNumberOfSteps(_dataEntitiesToExport.Count);
            foreach (DataEntityToExport item in _dataEntitiesToExport)
            {
                try
                {
                    Profiling.Begin(item.Name);
                    _progress.UpdateLabel(string.Format("Exporting {0}...", item.DisplayName));
                    _progress.SetProgress(++i);
                    item.DataEntity.Export();
                }
                catch (Exception ex)
                {
                    throw new MigrationException(String.Format("Error in {0}: {1}", item.Name, ex.Message));
                }
                finally
                {
                    // Pumps pending UI messages between exports so the window stays responsive.
                    // This runs in finally, so Profiling.End is paired with Begin even when an
                    // export throws.
                    System.Windows.Forms.Application.DoEvents();
                    Profiling.End(item.Name);
                }
            }
            _progress.UpdateLabel("Export Complete");
        }

        /// <summary>
        /// Exports a single entity outside the queue and disposes it at once. It returns true or
        /// throws; it never returns false.
        /// </summary>
        protected virtual bool DoExportOf<T>() where T : IDisposable
        {
            string name = typeof(T).Name;
            try
            {
                Profiling.Begin(name);
                using (var dataEntity = IoC.Kernel.Get<T>())
                {
                    ((IExport)dataEntity).Export();
                }
            }
            catch (Exception ex)
            {
                throw new MigrationException(String.Format("Error in {0}: {1}", name, ex.Message));
            }
            finally
            {
                System.Windows.Forms.Application.DoEvents();
                Profiling.End(name);
            }
            return true;
        }

        /// <summary>
        /// Clears any earlier VAT return message first so a stale one does not remain. An issue is
        /// added only when opening balances are being migrated and the VAT return has not been run.
        /// With the base defaults (MigratingOpeningBalances false, IsVatReturnRun true) it never
        /// adds one, so subclasses must override to enable the check.
        /// </summary>
        protected void CheckVatReturn(IExportPlugin exportPlugin, ref ValidationIssues issuelist)
        {
            Status.ClearItem(StatusMessages.V2_VATRETURN_NOT_SET);
            if (!MigratingOpeningBalances()) return;
            if(IsVatReturnRun()) return;
            string message = string.Format(System.Globalization.CultureInfo.InvariantCulture,
                Status.GetMessageString(StatusMessages.V2_VATRETURN_NOT_RUN), exportPlugin.PluginShortName);
            issuelist.AddShowStoppingIssue(StatusMessages.V2_VATRETURN_NOT_SET, message,
                StatusMessageSeverity.Error, true, true);
        }

        protected virtual bool IsVatReturnRun()
        {
            return true;
        }

        /// <summary>
        /// An empty list returns Continue without showing the form. Otherwise each issue is written
        /// to the status log as "number - description" before the user chooses how to proceed.
        /// </summary>
        protected ValidationIssueReturnValue ShowIssues(ref ValidationIssues issuelist)
        {
            if (issuelist.Count() == 0) return ValidationIssueReturnValue.Continue;
            foreach (var issue in issuelist.ListOfIssues().Values)
            {
                Status.AddMessage(StatusArea.General, issue.Issue.Severity,
                    string.Format("{0} - {1}", issue.ErrorNumber, issue.PrintableDescriptionWithoutErrorNumber),
                    issue.Issue.Code, issue.ErrorNumber);
            }
            var statusForm = new frmValidationIssues();
            var caption = Resources.ResourceUtil.GetString("#ValidationIssues_FormCaption#");
            var message = Resources.ResourceUtil.GetString("#ValidationIssues_Message#");
            var continued = Resources.ResourceUtil.GetString("#ValidationIssues_MessageContinued#");
            var result = statusForm.ShowForm(issuelist, caption, message, continued);
            if (result == ValidationIssueReturnValue.AbortWithPdf)
            {
                foreach (var issue in issuelist.ListOfIssues().Values)
                {
                }
            }
            return result;
        }

        protected PrescanException CreateTrialBalanceException(IExportPlugin exportPlugin, decimal tbvariance, bool includevatmessage)
        {
            // A positive variance is labelled Debit, and zero or negative is labelled Credit. The
            // amount is shown as an absolute value, so -12.5 gives "Credit" with £12.50 under a
            // culture that uses two currency decimals.
            var errormessage = string.Format(Status.GetMessageString(StatusMessages.TRIAL_BALANCE_ERROR), (tbvariance > 0 ? "Debit" : "Credit"), To2DP(System.Math.Abs(tbvariance)));
            errormessage += includevatmessage ? string.Format(Status.GetMessageString(StatusMessages.VAT_RETURN_NOT_SET), exportPlugin.PluginShortName) : "";
            return new PrescanException(string.Format(System.Globalization.CultureInfo.InvariantCulture, errormessage));
        }

        private string To2DP(decimal amt)
        {
            // The clone is writable and separate from the thread's culture, so changing the symbol
            // here leaves the current culture's formatting alone.
            System.Globalization.NumberFormatInfo lNumberFormatInfo = (System.Globalization.NumberFormatInfo)System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.Clone();
            if (!string.IsNullOrEmpty("£"))
                lNumberFormatInfo.CurrencySymbol = "£";
            // The "C" format takes its number of decimals and its grouping from the current
            // culture; only the symbol is replaced.
            return amt.ToString("C", lNumberFormatInfo);
        }

        protected PrescanException CreateVatReturnException(IExportPlugin exportPlugin)
        {
            return new PrescanException(string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(StatusMessages.VATRETURN_NOT_RUN), exportPlugin.PluginShortName));
        }

        protected virtual bool MigratingOpeningBalances()
        {
            return false;
        }

        protected System.Data.DataException CreateConnectionException(IExportPlugin exportPlugin, string datapath)
        {
            return new System.Data.DataException(string.Format(Status.GetMessageString(StatusMessages.CONNECT_FAIL), exportPlugin.PluginShortName, datapath));
        }

        protected bool DiskHasEnoughSpace(IExportPlugin exportPlugin)
        {
            // One unit is added to the estimate for the opening balance file, as the inline note
            // says.
            var lReqDataSpace = SageMigration.GetEstDiskSpaceRequired(exportPlugin) + 1 /* for OB file */;

            double lTotalFreeDiskSpace;
            bool lResult = SageMigration.HasDiskSpace(lReqDataSpace, out lTotalFreeDiskSpace);

            if (lResult == false)
            {
                return ShowDiskSpaceWarn(exportPlugin, lReqDataSpace, ref lTotalFreeDiskSpace);
            }
            return true;
        }

        /// <summary>
        /// Returns true when the user chooses Ignore, or when a Retry finds enough space. Abort, or
        /// Cancel from the Retry/Cancel dialog, matches no case and returns false.
        /// </summary>
        protected bool ShowDiskSpaceWarn(IExportPlugin exportPlugin, double estDiskSpaceRequired, ref double totalFreeDiskSpace)
        {
            System.Windows.Forms.DialogResult result;
            var created = false;
            // Below the size of an empty company, Ignore is not offered: only Retry or Cancel.
            if (totalFreeDiskSpace < SageMigration.EmptySage50Size)
            {
                result = System.Windows.Forms.MessageBox.Show(
                    string.Format("The estimated disk space required for migration, {0}MB, is more than the total free disk space, {1}MB, available and less than the minimum required, {2}MB, to create an empty {3} company.",
                                  estDiskSpaceRequired.ToString("N"), totalFreeDiskSpace.ToString("N"), SageMigration.EmptySage50Size.ToString("N"),
                                  SageMigration.DestinationProductName), "Disk Space Error", System.Windows.Forms.MessageBoxButtons.RetryCancel, System.Windows.Forms.MessageBoxIcon.Warning);
            }
            else
            {
                result = System.Windows.Forms.MessageBox.Show(
                    string.Format("The estimated disk space required for migration, {0}MB, is more than the total free disk space, {1}MB, available.", estDiskSpaceRequired.ToString("N"), totalFreeDiskSpace.ToString("N")),
                    "Disk Space Warning", System.Windows.Forms.MessageBoxButtons.AbortRetryIgnore, System.Windows.Forms.MessageBoxIcon.Warning);
            }

            switch (result)
            {
                case System.Windows.Forms.DialogResult.Ignore:
                    created = true;
                    break;
                case System.Windows.Forms.DialogResult.Abort:
                    break;
                case System.Windows.Forms.DialogResult.Retry:
                    // Retry recomputes the estimate and checks again. If space is still short it
                    // recurses and shows the dialog again, with totalFreeDiskSpace refreshed
                    // through the out argument.
                    estDiskSpaceRequired = SageMigration.GetEstDiskSpaceRequired(exportPlugin) + 1 /* for OB file */;
                    created = SageMigration.HasDiskSpace(estDiskSpaceRequired, out totalFreeDiskSpace) || ShowDiskSpaceWarn(exportPlugin, estDiskSpaceRequired, ref totalFreeDiskSpace);
                    break;
            }
            return created;
        }

        /// <summary>
        /// Raises a show-stopping issue only when a new chart of accounts is built
        /// (MigratingExistingCOA false) and nominal mapping appends department suffixes.
        /// </summary>
        protected void CheckSuffixSettings(ref ValidationIssues issuelist)
        {
            Status.ClearItem(StatusMessages.NOMINAL_SUFFIX_SETTING);
            if (MigratingExistingCOA()) return;
            if (!AppendDepartmentSuffixes()) return;
            var msg = string.Format(Status.GetMessageString(StatusMessages.NOMINAL_SUFFIX_SETTING), SageMigration.DestinationProductName);
            issuelist.AddShowStoppingIssue(StatusMessages.NOMINAL_SUFFIX_SETTING, msg, StatusMessageSeverity.Error, true, true);
        }

        protected virtual bool MigratingExistingCOA()
        {
            return false;
        }

        private bool AppendDepartmentSuffixes()
        {
            return Mapping.NominalAccounts.AppendDepartmentSuffix;
        }

        #region Xml creation
        /// <summary>
        /// Returns an empty string unless the generated document contains a Company/Name element.
        /// </summary>
        protected string GetXmlString(bool useYtdValues)
        {
            string xmlstr = string.Empty;
            System.Xml.XmlDocument lDoc =  CreateXml(useYtdValues);
            if (lDoc.SelectSingleNode("//Company/Name") != null)
            {
                xmlstr = lDoc.InnerXml;
            }

            return xmlstr;

        }

        /// <summary>
        /// Passed an object that is serialised into xml and then load the xml into an xml document
        /// </summary>
        /// <param name="objDoc">serailised object</param>
        /// <returns></returns>
        protected XmlDocument SerializeDoc(object objDoc)
        {
            // Serialize the object
            System.Xml.Serialization.XmlSerializer objXmlSerializer = new System.Xml.Serialization.XmlSerializer(objDoc.GetType());
            // The serializer writes UTF-16 into memory, and the same encoding is used when reading
            // back.
            System.IO.Stream stream = new System.IO.MemoryStream();
            System.Xml.XmlTextWriter xmltw = new System.Xml.XmlTextWriter(stream, System.Text.Encoding.Unicode);
            objXmlSerializer.Serialize(xmltw, objDoc);
            // Flushing pushes buffered output into the stream before it is rewound and read.
            // Without it the read could see incomplete XML.
            xmltw.Flush();

            stream.Seek(0, SeekOrigin.Begin);
            var data = new XmlSanitizingStream(stream, System.Text.Encoding.Unicode).ReadToEnd();
            XmlDocument xmldoc = ExportXMLHelper.XmlDocumentFromString(data);

            // Selects every element that has no attributes and no child nodes, text included, so
            // empty elements are dropped from the result. The selection is made once, so a parent
            // that becomes empty only after its children are removed stays.
            XmlNodeList adjustedXmlNodeList = xmldoc.SelectNodes("//*[not(@*) and not(node())]");
            if (adjustedXmlNodeList != null)
            {
                // Works from the last match to the first while removing nodes.
                for (int i = adjustedXmlNodeList.Count - 1; i > -1; i--)
                {
                    XmlNode adjustedXmlNode = adjustedXmlNodeList[i];

                    if (adjustedXmlNode.ParentNode != null)
                    {
                        adjustedXmlNode.ParentNode.RemoveChild(adjustedXmlNode);
                    }
                }
            }
            return xmldoc;
        }
        #endregion

        /// <summary>
        /// The three static steps must run in order on the same writer: Setup opens the root, Body
        /// adds one block per mapping, and Finalise closes the root and reads the builder.
        /// </summary>
        public XDocument MappingSource(IExportPlugin exportPlugin)
        {
            XmlWriter writer;
            var builder = MappingSourceSetup(out writer);
            foreach (var userMapping in exportPlugin.UserMappings.Values)
            {
                MappingSourceBody(writer, userMapping);
            }
            return MappingSourceFinalise(writer, builder);
        }

        public static XDocument MappingSourceFinalise(XmlWriter writer, System.Text.StringBuilder builder)
        {
            // Closes the Mappings root opened in setup. Close flushes the writer, so the builder
            // holds the full text only after this line.
            writer.WriteEndElement();
            writer.WriteEndDocument();
            writer.Close();

            var xmldoc = new XmlDocument();
            xmldoc.LoadXml(builder.ToString());
            // Loaded into an XmlDocument first so that malformed output fails here, then re-parsed
            // into an XDocument.
            return XDocument.Parse(xmldoc.InnerXml);
        }

        public static void MappingSourceBody(XmlWriter writer, IMappingInstance mappingType)
        {
            writer.WriteStartElement(mappingType.SourceHeaderTag);
            mappingType.ReadSource(writer);
            writer.WriteEndElement();
            // The destination block is written only when destinations do not come from Sage.
            if (!mappingType.DestinationFromSage)
            {
                writer.WriteStartElement(mappingType.DestinationHeaderTag);
                mappingType.ReadDestination(writer);
                writer.WriteEndElement();
            }
        }

        public static System.Text.StringBuilder MappingSourceSetup(out XmlWriter writer)
        {
            var settings = new XmlWriterSettings();
            settings.Indent = true;
            var builder = new System.Text.StringBuilder();
            // The writer appends to the returned builder, which the caller must pass to
            // MappingSourceFinalise together with this writer.
            writer = XmlWriter.Create(builder, settings);
            writer.WriteStartElement("Mappings");
            return builder;
        }

        /// <summary>
        /// Builds the result document as a string: the header opens Mappings and MappingTypes, each
        /// body appends one MappingType element, and the footer closes both and parses.
        /// </summary>
        public XmlDocument MappingResult(IExportPlugin exportPlugin)
        {
            var mapXml = MappingResultHeader();
            foreach (KeyValuePair<EMappingType, IMappingInstance> userMapping in exportPlugin.UserMappings)
            {
                mapXml = MappingResultBody(mapXml, userMapping.Value);
            }
            return MappingResultFooter(mapXml);
        }

        /// <summary>
        /// Each record is cast to MappedRecord to read SourceItemKey, so every record must be that
        /// class. Only descriptions and captions go through EscapeXML; other values are inserted as
        /// they are and must not contain quotes or angle brackets for LoadXml to succeed.
        /// </summary>
        public static string MappingResultBody(string xml, IMappingInstance mappingType)
        {
            xml += string.Format(System.Globalization.CultureInfo.InvariantCulture,"<MappingType Type='{0}' Description='{1}' MappingUnique='{2}'>", mappingType.Type, mappingType.MappingDescription(true), mappingType.MappingUnique);
            xml += string.Format(System.Globalization.CultureInfo.InvariantCulture,"<SourceHeader>{0} {1}</SourceHeader>", SageMigration.SourceProductName, mappingType.MappingDescription(true));
            xml += "<SourceData>";
            foreach (KeyValuePair<int, IMappedRecord> mappedRecord in mappingType.MappedRecords)
            {
                xml += string.Format(System.Globalization.CultureInfo.InvariantCulture,"<SourceDataItem Id='{0}' Key = '{1}'  Description='{2}'/>", mappedRecord.Value.RecordIndex, ((MappedRecord)mappedRecord.Value).SourceItemKey, mappedRecord.Value.SourceItemValue.EscapeXML());
            }
            xml += "</SourceData>";
            // The header text is the mapping instance's ToString output followed by "Sage".
            xml += string.Format(System.Globalization.CultureInfo.InvariantCulture,"<DestinationHeader>{0} {1}</DestinationHeader>", mappingType, "Sage");
            xml += "<DestinationOptions>";
            foreach (KeyValuePair<int, IMappedRecord> mappedRecord in mappingType.MappedRecords)
            {
                xml += string.Format(@"<DestinationOptionItem Id='{0}' Key = '{1}' MappedValue ='{2}' Description='{3}'/>", mappedRecord.Value.RecordIndex, ((MappedRecord)mappedRecord.Value).SourceItemKey, mappedRecord.Value.DestinationItemValue, mappedRecord.Value.DestinationItemCaption.EscapeXML());
            }
            xml += "</DestinationOptions>";
            xml += "</MappingType>";
            return xml;
        }

        public static string MappingResultHeader()
        {
            var xml = "<?xml version='1.0' encoding='utf-8'?>" + "<Mappings>" + "<MappingTypes>";
            return xml;
        }

        public static XmlDocument MappingResultFooter(string xml)
        {
            xml += "</MappingTypes>";
            xml += "</Mappings>";
            var xmldoc = new XmlDocument();
            xmldoc.LoadXml(xml);
            return xmldoc;
        }

        #region helpers

        /// <summary>
        /// An empty string means the path has not been worked out yet; the first call to GetAppPath
        /// fills it.
        /// </summary>
        private string _appPath = "";
        protected string GetAppPath()
        {
            if (_appPath.Length == 0)
            {
                var baseUri = new Uri(System.Windows.Forms.Application.CommonAppDataPath, UriKind.Absolute);
                var relUri = new Uri(@".\", UriKind.Relative);
                // Resolving ".\" against a base URI without a trailing slash drops its last
                // segment, which yields the parent folder of CommonAppDataPath with a trailing
                // separator.
                var pathUri = new Uri(baseUri, relUri);
                _appPath = pathUri.LocalPath;
            }
            return _appPath;
        }

        public string AssemblyVersion
        {
            get
            {
                return System.Windows.Forms.Application.ProductVersion;
            }
        }

        public string AssemblyBuildNumber
        {
            get
            {
                string version = AssemblyVersion;
                return version.Substring(version.LastIndexOf('.') + 1);
            }
        }

        #endregion

    }
}
