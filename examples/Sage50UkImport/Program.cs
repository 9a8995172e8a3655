// Example host for the Sage50Uk target plug-in (007): does what the wizard's MigrationStrategy
// does with a target plug-in (SetupImport, Import of a middle-ground file, OutputReport,
// GetCompletionScreen) and prints what it got. With --show-trial-balance it then runs the
// completion item "View the trial balance", as the wizard's completion page does on a click.
using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport;

namespace Sage50UkImport
{
    /// <summary>
    /// Runs the import steps in order: set up the data root, set up the plug-in for the file's
    /// company, import, write the reports, then print status, trial balance, completion items and
    /// report files.
    /// </summary>
    public static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            var here = AppDomain.CurrentDomain.BaseDirectory;
            // The first argument not starting with "--" is the file. With only
            // "--show-trial-balance", or no arguments, the sample next to the executable is used.
            var middleGroundFile = args.FirstOrDefault(a => !a.StartsWith("--")) ?? Path.Combine(here, "Sage50UkSample.xml");

            // The installed product's data root (companies go under it) with its settings file
            // one folder above, as the accounts program keeps them.
            var install = Path.Combine(Path.GetTempPath(), "Sage50UkExample");
            // Removes the folder left by an earlier run, so every run imports into an empty data
            // root with a fresh SAGE.INI.
            if (Directory.Exists(install)) Directory.Delete(install, true);
            var dataRoot = Path.Combine(install, "COMPANIES");
            Directory.CreateDirectory(dataRoot);
            File.Copy(Path.Combine(here, "Sage50UkBlankCompany", "SAGE.INI"), Path.Combine(install, "SAGE.INI"));
            // Assigned before the plug-in is created, so all later steps see this temporary root.
            SageMigration.SageDataRootPath = dataRoot;

            ITargetPlugin target = new ImportPlugin();
            SageMigration.DestinationProductName = target.Properties.PluginShortName;
            var import = target.AsImportPlugin();
            // The company name is the first CompanyName under any ExportSummary element; First
            // throws when the file has none.
            target.SetupImport((string)XDocument.Load(middleGroundFile).Descendants("ExportSummary").Elements("CompanyName").First());
            // The cast exposes the PDF paths, and the company folder is taken to be the folder
            // holding the summary PDF.
            var files = (OutputFileNames)target.FileNames;
            var companyPath = Path.GetDirectoryName(files.PdfSummary);

            Console.WriteLine("Import of {0} into {1}", middleGroundFile, companyPath);
            Console.WriteLine("Import returned {0}", import.Import(middleGroundFile, companyPath));
            // Built from the same file, this object supplies the report summary here and, later,
            // the source side of the trial balance mapping.
            var source = new XmlFileSource(middleGroundFile);
            import.OutputReport().CreateReport(middleGroundFile, source.ReportSummaryInfo);
            // Counts come from the shared Status message list, which holds the messages from the
            // setup, import and report steps above.
            Console.WriteLine("Status: {0} error(s), {1} warning(s)", Count(StatusMessageSeverity.Error), Count(StatusMessageSeverity.Warn));
            foreach (var message in Status.Messages.Where(m => m.Severity == StatusMessageSeverity.Error || m.Severity == StatusMessageSeverity.Warn))
            {
                Console.WriteLine("  {0}: {1}", message.Severity, message.Description);
            }

            Console.WriteLine();
            Console.WriteLine("Trial balance read from the company:");
            // Reads the balances back from the imported company through the plug-in's provider;
            // each key's Record is cast to ITrialBalanceValue.
            var trialBalance = import.GetDataProvider(MapperType.TrialBalanceValues);
            foreach (var key in trialBalance.ListOfKeys())
            {
                var value = (ITrialBalanceValue)trialBalance.GetEntity(key.Key).Record;
                Console.WriteLine("  {0,-6} {1,-30} {2,10:0.00}", value.Reference, value.Name, value.Value);
            }

            var screen = target.GetCompletionScreen();
            Console.WriteLine();
            Console.WriteLine("Completion screen: {0}", screen.HeaderText);
            foreach (var item in screen.CompletionItems)
            {
                Console.WriteLine("  [{0}] {1} ({2})", item.Severity, item.Text, item.Action.GetType().Name);
            }

            Console.WriteLine();
            Console.WriteLine("Report files:");
            foreach (var report in new[] { files.PdfSummary, files.PdfDetailed, files.PdfErrors })
            {
                // A report with no content is skipped by the report writer, so "not written" is
                // the expected result for a report that has nothing to show.
                Console.WriteLine("  {0} {1}", File.Exists(report) ? "written:" : "not written:", Path.GetFileName(report));
            }

            if (args.Contains("--show-trial-balance"))
            {
                // First throws if no completion item carries a ShowTrialBalances action. Plug-ins
                // and page contents must be passed in before Run.
                var item = screen.CompletionItems.First(i => i.Action is ShowTrialBalances);
                ((ICompletionActionWithPlugins)item.Action).PassInPlugins(source, target);
                ((ICompletionActionWithContents)item.Action).PassInContents(source.MappingsPage(trialBalance));
                item.Run();
            }

            // Returns 0 whatever Import returned; the result is only printed.
            return 0;
        }

        private static int Count(StatusMessageSeverity severity)
        {
            return Status.Messages.Count(m => m.Severity == severity);
        }
    }
}
