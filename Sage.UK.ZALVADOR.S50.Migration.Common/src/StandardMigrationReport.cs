/*
 * Writes the standard migration report through an IPdfMigrationReport, with PdfReportBase driving
 * the overall sequence. The header names the data source in the heading font and adds export-only
 * or import-only notes. The body sorts Status messages and walks them in order. The report has
 * content whenever Status holds messages.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class StandardMigrationReport : PdfReportBase
    {
        public StandardMigrationReport(string pdfFileName, string title) : base(pdfFileName, title)
        {
        }

        public override bool HasContent
        {
            get { return Status.HasMessages; }
        }

        protected override void WriteReportHeader(IPdfMigrationReport report, string datasource)
        {
            report.WriteParagraph("#MigrationReport_SourceDataInfo# " + datasource, PdfReportFonts.FontType.Underline);
            if (SageMigration.IsExportOnly)
            {
                report.WriteStatusItem("#MigrationReport_ExportOnly#", StatusMessageSeverity.Text,
                    PdfReportFonts.FontType.Normal);
            }
            if (SageMigration.IsImportOnly)
            {
                report.WriteStatusItem("#MigrationReport_ImportOnly#", StatusMessageSeverity.Text,
                    PdfReportFonts.FontType.Normal);
            }
            report.WriteBlankLine();
        }

        /// <summary>
        /// Sorting first puts messages of the same area and code next to each other, so the change
        /// checks compare each message with its predecessor. The area check runs before the code
        /// check, and each message is written as a normal-font item.
        /// </summary>
        protected override void WriteReportBody(IPdfMigrationReport report, string pluginShortName)
        {
            Status.SortMessages();

            foreach (IStatusMessage message in Status.Messages)
            {
                if (AreaChanged(message))
                {
                    WriteNewAreaHeader(report, message);
                }
                if (CodeChanged(message))
                {
                    WriteNewCodeHeader(report, pluginShortName);
                }
                report.WriteStatusItem(message.Description, message.Severity, PdfReportFonts.FontType.Normal);
            }
        }
    }
}
