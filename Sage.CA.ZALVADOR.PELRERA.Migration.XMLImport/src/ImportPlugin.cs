/*
 * Acts as the import side of the migration wizard: it records the company name and output folder
 * on the shared SageMigration state, builds the output file names, checks those files before
 * migrating, hands the names to the report builder and assembles the completion screen. Call order
 * matters: SetupMigration sets SageMigration.OutputFolder, SetupImport(companyName) reads it to
 * build _fileNames, and PreMigrationScan, OutputReport and the completion screen's PDF links all
 * depend on _fileNames being built.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.XML;
using Sage.UK.ZALVADOR.S50.Migration.Wizard.Properties;
using Sage.UK.ZALVADOR.Migration.Wizard.Properties;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport
{
    public class ImportPlugin : BImportPlugin, IImportPlugin, ITargetPlugin
    {
        /// <summary>
        /// Set only by SetupImport(companyName); GetCompletionScreen skips the PDF links while it
        /// is still null.
        /// </summary>
        OutputFileNames _fileNames;

        /// <summary>
        /// Set once in the constructor to the folder that contains this plugin's assembly file.
        /// </summary>
        public string SageDataRootPath { get; private set; }

        public string PluginIdentifier
        {
            get { return "SBC Payroll"; }
        }

        public string PluginShortName
        {
            get { return ResourceUtil.GetString("PluginShortName_PELRERA"); }
        }

        public string PluginName
        {
            get { return ResourceUtil.GetString("PluginFullName_PELRERA"); }
        }

        public IOutputFileNames FileNames
        {
            get { return _fileNames; }
        }

        public List<string> PluginSelectionScan
        {
            get { return null; }
        }

        public IPluginProperties Properties
        {
            get
            {
                // A new PluginProperties is built on every read, combining AssemblyBuildNumber
                // with the identifier and names above.
                return new PluginProperties(AssemblyBuildNumber, PluginIdentifier, PluginName, PluginShortName);
            }
        }

        public ImportPlugin()
        {
            SageDataRootPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
        }

        public IImportPlugin AsImportPlugin()
        {
            return this;
        }

        public string CreateNewSageCompany()
        {
            return null;
        }

        /// <summary>
        /// Gets the completion screen details
        /// </summary>
        public ICompletionScreen GetCompletionScreen()
        {
            // Header and body texts are #-delimited resource keys; the first matching status wins,
            // so errors take precedence over warnings, and success shows only when neither is
            // flagged.
            var screen = new CompletionScreen();

            if (Status.HasErrors)
            {
                screen.HeaderText = "#FinalPage_Error_Intro#";
                screen.BodyText = "#FinalPage_Error_Desc#";
            }
            else if (Status.HasWarnings)
            {
                screen.HeaderText = "#FinalPage_Warn_Intro#";
                screen.BodyText = "#FinalPage_Warn_Desc#";
            }
            else
            {
                screen.HeaderText = "#FinalPage_Success_Intro#";
                screen.BodyText = "#FinalPage_Success_Desc#";
            }

            // The same folder OutputFileNames creates for its outputs, the output folder and
            // destination product name joined with a backslash; the link is offered only if it
            // exists.
            var shortcutPath = SageMigration.OutputFolder + "\\" + SageMigration.DestinationProductName;

            if (Directory.Exists(shortcutPath))
            {
                screen.AddScreenItem(Resources.File, "#FinalPage_OpenFolder#", new OpenExplorer(shortcutPath), CompletionScreenItemSeverity.Success);
            }

            // The PDF links need SetupImport(companyName) to have built the names, and each
            // appears only if that file was actually written, so a run with no detailed report
            // shows no detail link.
            if (_fileNames != null)
            {
                if (File.Exists(_fileNames.PdfSummary))
                {
                    screen.AddScreenItem(Resources.PDFFile1, "#FinalPage_OpenPdfSummary#", new RunFileAsProcess(_fileNames.PdfSummary), CompletionScreenItemSeverity.Success);
                }

                if (File.Exists(_fileNames.PdfDetailed))
                {
                    screen.AddScreenItem(Resources.PDFFile1, "#FinalPage_OpenPdfDetail#", new RunFileAsProcess(_fileNames.PdfDetailed), CompletionScreenItemSeverity.Success);
                }
            }

            return screen;
        }

        public IEntityProvider GetDataProvider(MapperType type)
        {
            throw new NotImplementedException();
        }

        public bool Import(string middleGroundFileName, string newSageCompanyPath)
        {
            throw new NotImplementedException();
        }

        public bool LaunchApplication(string dataPath)
        {
            throw new NotImplementedException();
        }

        public void Logout()
        {
            throw new NotImplementedException();
        }

        public void OnFormClosing()
        {
        }

        public IMigrationReport OutputReport()
        {
            // Reports are built from the current file names, so SetupImport(companyName) must have
            // run first.
            return new MigrationReports(_fileNames);
        }

        public IValidationIssues PreMigrationScan()
        {
            // Checks the files listed by OutputFileNames.FilesToCheck within the output folder;
            // requires SetupImport(companyName) to have run, and returns whatever Check reports.
            var issues = new FilesAlreadyOpen(SageMigration.OutputFolder);

            issues.AddListOfFiles(_fileNames.FilesToCheck());

            return issues.Check();
        }

        public bool SageIsInstalled()
        {
            throw new NotImplementedException();
        }

        public void SetupImport(string inputFile, string destinationDataFolder, IExportPlugin exportPlugin, bool includeLayoutCopyStage)
        {
        }

        public bool SetupImport(string companyName)
        {
            // Reads SageMigration.OutputFolder, so SetupMigration must be called first;
            // constructing OutputFileNames also creates the product subfolder.
            _fileNames = new OutputFileNames(companyName, SageMigration.OutputFolder);

            return true;
        }

        public void SetupMigration(string companyName, string destinationDataFolder)
        {
            // Stored on the static SageMigration state, which OutputFileNames and the completion
            // screen read later.
            SageMigration.CompanyName = companyName;
            SageMigration.OutputFolder = destinationDataFolder;
        }

        string IPluginProperties.AssemblyBuildNumber
        {
            get
            {
                return AssemblyBuildNumber;
            }
        }
    }
}
