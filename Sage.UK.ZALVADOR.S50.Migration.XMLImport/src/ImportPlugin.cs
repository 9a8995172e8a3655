/*
 * Serves as the migration target that fills a new Sage 50cloud company from an exported XML file.
 * SetupImport(companyName) chooses the target folder and builds the report file names, and those
 * names are later read by GetCompletionScreen and OutputReport, so it must run before either of
 * them. Import loads the export file and streams it through an XmlReader, passing each node to the
 * inherited ImportElement. GetImporter answers that call with the shared importer factory for
 * element nodes. After the loop, Import rebuilds default delivery data, writes a diary of warnings
 * and reloads the trial balance. SDO.TargetFolder is the shared state that ties the setup, import,
 * launch and report steps together.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;
using Microsoft.Win32;
using Sage.UK.ZALVADOR.Migration.Wizard.Properties;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.TrialBalanceList;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport.Helpers;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport.Importers;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport.Validators;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	public class ImportPlugin : BImportPlugin, IImportPlugin, IPluginProperties, ITargetPlugin
	{
		/// <summary>
		/// Fixed identifier, also passed into the PluginProperties built below.
		/// </summary>
		public string PluginIdentifier => @"Sage50Uk";
        
		private string CompanyName { get; set; }

		/// <summary>
		/// Stays null until the first SageIsInstalled call, which stores the lookup result so that
		/// later calls skip the installation check.
		/// </summary>
		private bool? _sageIsInstalled;
		/// <summary>
		/// Null until SageDataRootPath is first read; from then on it holds the registry value, or
		/// "" when that value is missing.
		/// </summary>
		private string _sageDataRootPath;
		/// <summary>
		/// Created in Import after the company connection is made, and disposed once the read loop
		/// ends; GetImporter hands out this instance.
		/// </summary>
		private Sage50EntityImporterFactory _importerFactory;

		public ImportPlugin() : base()
		{
            
		}

        /// <summary>
        /// Null until SetupImport(companyName) has run.
        /// </summary>
        public IOutputFileNames FileNames => _fileNames;

        string IPluginProperties.AssemblyBuildNumber => base.AssemblyBuildNumber;

        public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		protected virtual void Dispose(bool disposing)
		{
			// Nothing is released here; the method only records that disposal happened.
			if (!_disposed)
			{
			}
			_disposed = true;
		}

		public IImportPlugin AsImportPlugin()
		{
			return this;
		}

		/// <summary>
		/// Builds a new PluginProperties object each time the property is read.
		/// </summary>
		public IPluginProperties Properties => new PluginProperties(AssemblyBuildNumber, PluginIdentifier, PluginName, PluginShortName);

		// Used to specify the Output File Names
		private OutputFileNames _fileNames;
		private bool _disposed;

        #region IImportPlugin Members

		/// <summary>
		/// Points SDO.TargetFolder at a new company path and derives the three PDF report names
		/// from that path. Always returns true.
		/// </summary>
		public bool SetupImport(String companyName)
		{
			CompanyName = companyName;
            SDO.TargetFolder = Sage50Companies.CreateNewPath();
		    _fileNames = new OutputFileNames(companyName, SDO.TargetFolder);
            return true;
        }

		public ICompletionScreen GetCompletionScreen()
		{
			var screen = new CompletionScreen();

			// Errors take priority over warnings for the header. With no errors, the text depends
			// only on whether warnings exist.
			if (Status.HasErrors)
			{
				screen.HeaderText = "Due to errors or failures we were unable to export your data.";
			}
			else
			{
				screen.HeaderText = Status.HasWarnings
					? "We have created a Sage 50cloud company."
					: "Your data has been exported to a new Sage 50cloud company.";
			}

			// Each report link is offered only when its PDF exists on disk.
			if (File.Exists(_fileNames.PdfSummary))
			{
				screen.AddScreenItem(Resources.PDFFile1, "Open the Summary Report (PDF)",
					new RunFileAsProcess(_fileNames.PdfSummary));
			}

			if (File.Exists(_fileNames.PdfDetailed))
			{
				screen.AddScreenItem(Resources.PDFFile1, "Open the Detailed Report (PDF)",
					new RunFileAsProcess(_fileNames.PdfDetailed));
			}

			if (File.Exists(_fileNames.PdfErrors))
			{
				// The errors PDF is linked only when the status holds errors or warnings; the file
				// existing is not enough on its own.
				if (Status.HasErrors || Status.HasWarnings)
				{
					// With both errors and warnings the label is "errors and warnings", and it
					// contains "errors", so the item is Critical. With warnings only, the label is
					// "warnings" and the item is a Warning.
					var type = Status.HasErrors && Status.HasWarnings
						? "errors and warnings"
						: Status.HasErrors
							? "errors"
							: "warnings";

					var desc = String.Format("Open a list of {0} (PDF)", type);

					screen.AddScreenItem(Resources.PDFFile1, desc,
						new RunFileAsProcess(_fileNames.PdfErrors),
						type.Contains("errors")
							? CompletionScreenItemSeverity.Critical
							: CompletionScreenItemSeverity.Warning);
				}
			}

			// The trial balance and the company launch are offered only when the migration had no
			// errors.
			if (!Status.HasErrors)
			{
				screen.AddScreenItem(Resources.File, "View the trial balance", new ShowTrialBalances());
			}

            if (!Status.HasErrors)
            {
                screen.AddScreenItem(Resources.StartSquare, "Open the Sage 50cloud Company", new LaunchSage50Action(SDO.TargetFolder));
            }

            return screen;
		}

		public List<string> PluginSelectionScan
		{
			get
			{
				// Results from the installed-product scan are added to the selection scan's list
				// before its own scan runs.
				var scanners = new Sage50InstalledScan(PluginName);
				var plugin = new PluginSelectionScan(PluginName);
				plugin.AddToList(scanners.Scan());
				return plugin.Scan();
			}
		}
        #endregion

        #region IImportPlugin2 Members

        public void OnFormClosing()
		{
		}

		public IEntityProvider GetDataProvider(MapperType type)
		{
			// Passes SDO.TrialBalanceList, which Import replaces and refills at the end of a
			// successful run.
			return EntityProviderFactory.GetProvider(type, null, SDO.TrialBalanceList);
		}

		public bool SupportsHalfWayMigration => true;

		public bool CreatesCompany => true;

		public string PluginShortName => "Sage 50cloud";

		public string PluginName => "Sage 50cloud Accounts";

		/// <summary>
		/// Reads the registry once. If GetValue returns null, the ?? turns it into "", and that
		/// non-null value is cached, so the registry is not read again.
		/// </summary>
		public string SageDataRootPath => _sageDataRootPath ?? (_sageDataRootPath = (string) Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Sage\Line 50\SettingsFolder", null, "") ?? "");

		public bool SageIsInstalled()
		{
			if (_sageIsInstalled == null)
			{
				_sageIsInstalled = Sage50Launcher.IsSage50AccountsGuidInstalled(Sage50Launcher.SupportedAccountsVersionNumber.AccountsV24);
			}
			// The ?? cannot fall through once the field is set, so the method always returns the
			// stored result.
			return (_sageIsInstalled ?? false);
		}

		public void SetupMigration(String companyName, String destinationDataFolder)
		{
			// Not Implemented
		}

		/// <summary>
		/// Progress runs 25, then layouts 33–66, then reports 66–99, then 100. The copy stages run
		/// only when includeLayoutCopyStage is true.
		/// </summary>
		public void SetupImport(String inputFile, String destinationDataFolder, IExportPlugin exportPlugin, bool includeLayoutCopyStage)
		{
			//Do not check for disk space for import only migrations
			if (!SageMigration.IsImportOnly)
				CheckDiskSpaceAgainstEstimate(exportPlugin);

			// With no destination given, the company is unpacked into the current
			// SDO.TargetFolder, which is normally set by SetupImport(companyName), and the same
			// path is assigned back.
			if (String.IsNullOrEmpty(destinationDataFolder))
				SDO.TargetFolder = CreateNewSageCompany();

            Status.ProgressReporter.ReportProgress(25, string.Format("Creating New {0} Company- Stage 1 (Unpacking Company). Please wait...", PluginShortName));

            if (includeLayoutCopyStage)
            {
                Sage50Companies.CopyLayouts(UpdateLayoutCopyProgress, SDO.TargetFolder);
                Sage50Companies.CopyReports(UpdateReportCopyProgress, SDO.TargetFolder);
            }

            Status.ProgressReporter.ReportProgress(100, string.Format("New {0} Company Created.", PluginShortName));
		}

		/// <summary>
		/// Returns false when the file cannot be loaded or any step throws. The finally block runs
		/// on every path, including the early return, so COM cleanup, reader close and logout
		/// always happen.
		/// </summary>
		public bool Import(String middleGroundFileName, String newSageCompanyPath)
		{
			Profiling.Begin("Import");
			XmlReader xReader = null;

			//Create a new Sage50 company in SDO.TargetFolder
			CreateNewSageCompany();

			try
			{
				Status.ProgressReporter.ReportProgress("Decrypting Migration File...");

				var exportXML = new ExportXMLHelper();
				// The helper is disposed before the null check, so a failed load returns false
				// without leaking it.
				XmlDocument xdoc = exportXML.LoadContent(middleGroundFileName);
				exportXML.Dispose();

				if (xdoc == null)
					return false;

				using (var stream = new MemoryStream())
				{
					Profiling.Begin("XML");

					// The document is written to memory and the stream is rewound to 0. Without
					// the rewind, the reader would start at the end of the stream and read
					// nothing.
					xdoc.Save(stream);
					stream.Flush();
					stream.Position = 0;

					using (var progressStreamWrapper = new ProgressStreamWrapper(stream))
					{
						// Maps stream progress to 0–90; for example, position 500 of 1000 bytes
						// gives 500/1000 × 90 = 45.
						progressStreamWrapper.PositionChanged += (o, ea) => Status.Update((int)((double)progressStreamWrapper.Position / progressStreamWrapper.Length * 90.0));

						xReader = XmlReader.Create(progressStreamWrapper);

						Profiling.End("XML");

						Status.ProgressReporter.Start(0, 100, "Starting Migration Process");
						Status.Update(0, "Starting Migration Process");

						//Connect to the Sage50 company
						Sage50Companies.ConnectToSageCompany(SDO.TargetFolder, Sage50Companies.DEFAULTUSER, Sage50Companies.DEFAULTPASSWORD);
						// One factory instance is reused for every element in the file, and it
						// needs the company connection made on the line above.
						_importerFactory = new Sage50EntityImporterFactory();

						int line = 0;
						while (xReader.Read())
						{
							// Cancelling only ends the read loop; the steps after the loop still
							// run and Import returns true.
							if (SageMigration.CanceledMigration) break;

							// The counter rises once per XML node read, not once per record, and
							// is passed to the base COM cleanup; the finally block calls it with
							// 0.
							CollectCOMGarbage(++line);

							ImportElement(ref xReader);
						}
						// Once the loop ends, the trial balance list is replaced by a new one
						// before it is read back from the company.
						_importerFactory.Dispose();

						SetDefaultDelivery.RebuilDefaultDelivery();
						WriteToMigrationReport();
						SDO.TrialBalanceList = new TrialBalanceValueList();
						new ReadTrialBalance().Read(SDO.TrialBalanceList);

						Status.ProgressReporter.Finish(true);
					}
				}

				return true;
			}
			catch (Exception ex)
			{
				// Any failure is logged with the migration-failed message formatted with this
				// object, and the progress reporter is finished as unsuccessful.
				Status.Error(StatusArea.None, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString((int)MessageType.exMigrationFailed), this), ex, (int)MessageType.exMigrationFailed, "");
				Status.ProgressReporter.Finish(false);
				return false;
			}
			finally
			{
				// Runs after success, failure or the early return; xReader is null when loading
				// the file failed.
				CollectCOMGarbage(0);
				if (xReader != null) xReader.Close();

				Logout();
				Profiling.End("Import");
			}
		}


		/// <summary>
		/// A not-installed exception and any other exception are reported as information with
		/// different message codes. In both cases the method returns false.
		/// </summary>
		public bool LaunchApplication(String dataPath)
		{
			bool launched = false;
			try
			{
				var findVersion = new Sage50FindVersion();

				launched = Sage50Launcher.LaunchAccountsApplication(findVersion.FindVersion("Sage"), dataPath);
			}
			catch (LaunchDestinationExeException ex)
			{
				Status.Info(StatusArea.None, ex.Message, (int)MessageType.exMigrationSage50NotInstalled, "", MessageDetailLevel.Minimum);
			}
			catch (Exception ex)
			{
				Status.Info(StatusArea.None, ex.Message, (int)MessageType.exLaunchAccountsFailure, "", MessageDetailLevel.Minimum);
			}

			return launched;
		}

		public String CreateNewSageCompany()
		{
			Sage50Companies.UnpackNewCompany(SDO.TargetFolder);
			return SDO.TargetFolder;
		}

		public bool RemoveSageCompany(String companyPath, bool onlyIfBlank)
		{
			return Sage50Companies.RemoveSageCompany(companyPath, onlyIfBlank);
		}

		public void Logout()
		{
			SDO.Logout();
		}

		public bool IsDestinationOpen()
		{
			// True when any process named SBDDesktop is running.
			return (System.Diagnostics.Process.GetProcessesByName("SBDDesktop").Length > 0);
		}

		public bool HidePage(EPages page)
		{
			return false;
		}

		#endregion

		public bool CanRemoveCompany => true;

		public IMigrationReport OutputReport()
		{
			// Uses _fileNames, so SetupImport(companyName) must have run first.
			return new Sage50Reports(_fileNames);
		}

		public IValidationIssues PreMigrationScan()
		{
			return new NullValidationIssues();
		}

		#region Methods

		// Places a diary event holding the migration warnings in Sage 50cloud.
		private void WriteToMigrationReport()
		{
			// When there are no warnings, no diary event is created.
			var warningData = WriteWarningsToMigrationReport();

			if (String.IsNullOrEmpty(warningData))
			{
				return;
			}

			// Create the Diary Note
			var diaryEvent = new SDODiaryEvent();
			diaryEvent.AddDiaryEvent(warningData, "Settings...Control Accounts");
			
		}

		/// <summary>
		/// Element starts go to the importer factory, which picks the importer by element name.
		/// </summary>
		protected override IImporter GetImporter(ref XmlReader reader)
		{
			// Text, end-element and other non-element nodes get null.
			return reader.NodeType == XmlNodeType.Element ? _importerFactory : null;
		}

		private void CollectCOMGarbage(int line)
		{
			base.CollectCOMGarbage(line);
		}


		private void UpdateLayoutCopyProgress(double curstep)
		{
			// Progress is 33 + 0.33 × curstep converted with Convert.ToInt16, and the text shows
			// curstep in the P0 percent format.
			Status.ProgressReporter.ReportProgress(Convert.ToInt16(33.00d + 0.33 * curstep), @"Creating New Sage 50cloud Company - Stage 2 (Copying Layouts). Please wait..." + String.Format(CultureInfo.InvariantCulture, @"{0:P0}", curstep));
		}

		private void UpdateReportCopyProgress(double curstep)
		{
			// Same mapping as the layout stage, but starting from 66.
			Status.ProgressReporter.ReportProgress(Convert.ToInt16(66.00d + 0.33 * curstep), @"Creating New Sage 50cloud Company - Stage 3 (Copying Reports). Please wait..." + String.Format(CultureInfo.InvariantCulture, @"{0:P0}", curstep));
		}

		#endregion
	}
}
