/*
 * Writes the body of a PDF report from the status messages whose severity is Warn or Error, under
 * area and code headers. It counts warnings and errors separately as it writes. After the loop it
 * passes both totals to Status.CountOfIssues, each under a label read from resources.
 */
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.PdfReports;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class ErrorReport : PdfReportBase
	{
		public ErrorReport(string pdfFileName, string title)
			: base(pdfFileName, title)
		{
		}

		protected override void WriteReportBody(IPdfMigrationReport report, string pluginShortName)
		{
			int warnings = 0;
			int errors = 0;
			Status.SortMessages();

			// IsErrorMessage is the filter used here and also by HasContent, so a change to it
			// changes both.
			foreach (IStatusMessage message in Status.Messages.Where(IsErrorMessage))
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

				if (message.Severity == StatusMessageSeverity.Warn)
				{
					warnings++;
				}

                if (message.Severity == StatusMessageSeverity.Error)
                {
                    errors++;
                }

			}

			// The totals are recorded after the loop. With no matching messages both calls still
			// run, each with a count of zero.
			Status.CountOfIssues(ResourceUtil.GetString("InfoReport_Warnings"), warnings);
			Status.CountOfIssues(ResourceUtil.GetString("InfoReport_Errors"), errors);
		}

		private bool IsErrorMessage(IStatusMessage message)
		{
			return message.Severity == StatusMessageSeverity.Warn ||
			       message.Severity == StatusMessageSeverity.Error;
		}

		public override bool HasContent
		{
			// True exactly when the body will write at least one item.
			get { return Status.Messages.Where(IsErrorMessage).Any(); }
		}
	}
}
