/*
 * Runs a whole migration as one progress task with two bars. The source plugin exports with the
 * wizard's page contents while the first bar tracks it, and the converter then imports from those
 * same contents on the second bar. Afterwards, selected mapping pages are written to the status
 * log, summary info is added, the target writes its report for the source database, and the source
 * company is flagged as migrated. PrepareTasks must run before the task, because every step reads
 * the plugins and the wizard it stores. All steps share one cancellation token source.
 */
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.MigrationReports;
using Action = System.Action;
using IConversionPlugin = Sage.UK.ZALVADOR.S50.Migration.Common.Contracts.IConversionPlugin;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Progress
{
    public class MigrationStrategy : IDoubleBarProgressStrategy
    {
        private const MessageDetailLevel ToDetailedReport = MessageDetailLevel.Detailed;
        private const MessageDetailLevel ToSummaryReport = MessageDetailLevel.Summary;
        private const StatusMessageSeverity OfTypeText = StatusMessageSeverity.Text;
        private const StatusArea ToMappingsArea = StatusArea.Mappings;

        #region Interface Overrides
        public string ProcessCaption
        {
            get { return "Migrating Data"; }
        }
        #endregion

        private CancellationTokenSource CancellationToken { get; set; }
        private ISourcePlugin Source { get; set; }
        private ITargetPlugin Target { get; set; }
        private IConversionPlugin Converter { get; set; }
        private IPageContentHandler Contents { get; set; }
        private IWizardHandler Wizard { get; set; }
        private IUpdateProgress ExportProgress { get; set; }
        private IUpdateProgress ImportProgress { get; set; }

        public MigrationStrategy()
        {
            // PrepareUpdaters binds each updater to its own bar and label: export to the first
            // pair, import to the second.
            ExportProgress = new UpdateProgress();
            ImportProgress = new UpdateProgress();
        }

        /// <summary>
        /// Stores what RunMe needs; if RunMe runs before this, these properties are still null.
        /// </summary>
        public void PrepareTasks(IPluginManager pluginManager, IWizardHandler wizardHandler,
            CancellationTokenSource cancelTokenSource)
        {
            Source = pluginManager.Source;
            Target = pluginManager.Target;
            Converter = pluginManager.Converter;
            Contents = Converter.Contents;
            Wizard = wizardHandler;
            CancellationToken = cancelTokenSource;
        }

        public void PrepareUpdaters(ProgressBar progressOne, Label labelOne, ProgressBar progressTwo, Label labelTwo)
        {
            ExportProgress.PrepareControls(progressOne, labelOne);
            ImportProgress.PrepareControls(progressTwo, labelTwo);
        }

        public IEnumerable<KeyValuePair<string, Action>> LoadTasks()
        {
            // A single task with an empty caption carries the whole migration, so the progress
            // host sees one step.
            var result =
                new[]
                {
                    new KeyValuePair<string, Action>("", RunMe)
                };
            return result;
        }

        private void RunMe()
        {
            // Steps run in sequence and an exception stops the rest, so the company is flagged as
            // migrated only after every earlier step has returned.
            DoExport();
            DoImport();
            WriteMappingsToStatus();
            CreateSummaryInfo();
            WriteReportPdfs();
            FlagCompanyAsMigrated();
        }

        private void DoExport()
        {
            Source.Export(Wizard.Contents, ExportProgress, CancellationToken);
        }

        private void DoImport()

        {
            // The converter is pointed at the same contents object the export step was given,
            // before setup and import read it.
            Converter.Contents = Wizard.Contents;
            Converter.SetupImport(Converter.Contents);
            Converter.Import(ImportProgress, CancellationToken);
        }

        private void CreateSummaryInfo()
        {
            new StandardMigrationInfo { TargetName = Target.Properties.PluginName }.AddToStatus(Source);
        }

        private void WriteReportPdfs()
        {
            Target
                .AsImportPlugin()
                .OutputReport()
                .CreateReport(Source.AsExportPlugin().DatabasePath,
                    Source.AsExportPlugin().ReportSummaryInfo);
        }

        private void FlagCompanyAsMigrated()
        {
            Source.AsExportPlugin().MarkAsMigrated();
        }

        private void WriteMappingsToStatus()
        {
            // Report all mappings and options as status; the keys are those the converters' page
            // sets register the options and mapping pages under (S50PageName).
            WriteMappingsFor("S50CAOptionsPage", ToSummaryReport);
            // The options page goes to the summary report at summary level, and each of these
            // mapping pages goes at detailed level.
            foreach (var mappingPage in new[] { "S50CAMappingTAX", "S50CAMappingAccountCategory", "S50CAMappingControlAccount", "S50CAMappingDefaultAccount" })
                WriteMappingsFor(mappingPage, ToDetailedReport);
        }

        private void WriteMappingsFor(string contentKey, MessageDetailLevel level)
        {
            // Keys absent from the contents, or whose content is not a MappingModel, are skipped
            // without output.
            var mappings = Wizard.Contents.PageContent(contentKey) as MappingModel;
            if (mappings == null) return;

            foreach (var mapper in mappings.Mappers.Where(mapper => mapper.IncludeInReports))
            {
                WriteMapperHeader(mapper, level);
                WriteMappings(mapper, level);
            }
        }

        private void WriteMapperHeader(IGenericMapper mapper, MessageDetailLevel level)
        {
            // A blank line, then the mapper name followed by a colon, opens each mapper's block in
            // the mappings area.
            Status.AddMessage(ToMappingsArea, OfTypeText, " ", "", 0, level);
            Status.AddMessage(ToMappingsArea, OfTypeText, mapper.Name + ":", "", 0, level);
        }

        private void WriteMappings(IGenericMapper mapper, MessageDetailLevel level)
        {
            if (!mapper.IncludeInReports)
                return;

            // Each mapping is written as "key description -> value description", and keys tagged
            // HiddenItem are left out.
            foreach (var mapping in mapper.Mappings.Where(mapping => !mapping.Key.HasTag("HiddenItem")))
            {
                var text = string.Format("{0} -> {1}", mapping.Key.Description, mapping.Value.Description);
                Status.AddMessage(ToMappingsArea, OfTypeText, text, "", 0, level);
            }
        }
    }
}
