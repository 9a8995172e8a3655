/*
 * Writes the body of a PDF report from the status messages at the Detailed level. Each message is
 * written with its severity, and an area header and then a code header are written before it when
 * the base-class change checks report a change.
 */
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.PdfReports;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class DetailReport : PdfReportBase
    {
        public DetailReport(string pdfFileName, string title)
            : base(pdfFileName, title)
        {
        }

        protected override void WriteReportBody(IPdfMigrationReport report, string pluginShortName)
        {
            Status.SortMessages();

            foreach (IStatusMessage detailedMessage in Status.MessagesByDetailLevel(MessageDetailLevel.Detailed, false))
            {
                // The area check runs before the code check, so when both change, the area header
                // comes first.
                if (AreaChanged(detailedMessage))
                {
                    WriteNewAreaHeader(report, detailedMessage);
                }

                if (CodeChanged(detailedMessage))
                {
                    WriteNewCodeHeader(report, pluginShortName);
                }

                report.WriteStatusItem(detailedMessage.Description, detailedMessage.Severity, PdfReportFonts.FontType.Normal);
            }
        }

        /// <summary>
        /// Uses the same Detailed query as the body, so it is true exactly when the body writes at
        /// least one item.
        /// </summary>
        public override bool HasContent
        {
            get
            {
                return Status.MessagesByDetailLevel(MessageDetailLevel.Detailed, false).Any();
            }
        }
    }
}
