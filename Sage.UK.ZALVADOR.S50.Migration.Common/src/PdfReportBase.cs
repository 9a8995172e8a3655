/*
 * Builds a PDF migration report from the shared Status messages. CreateReport opens the PDF,
 * writes the title, header, body and footer in that order, and reports any failure through Status
 * instead of rethrowing it. The finally block stops the profiling timer, logs the elapsed time and
 * closes the PDF whether or not writing succeeded. The body walks the sorted messages and writes
 * an area heading when the area changes and a code heading when the code changes, tracking the
 * last seen values in instance fields. SummaryReport keeps this flow but writes only summary-level
 * messages and a header with the data source and import/export-only notes.
 */
using System;
using System.Diagnostics;
using System.IO;

using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class PdfReportBase : IMigrationReport
	{
		private string FileName { get; set; }
		private string Title { get; set; }

		public virtual bool HasContent
		{
			get { return true; }
		}

		/// <summary>
		/// Last area and code seen while writing the body; CreateReport does not reset them, so a
		/// second call on the same instance starts from the previous run's values.
		/// </summary>
		private string _currentCode = string.Empty;
		private StatusArea _currentArea = StatusArea.NoArea;
		private readonly Stopwatch _timer = new Stopwatch();

		public PdfReportBase(string pdfFileName, string title)
		{
			FileName = pdfFileName;
			Title = title;
		}


		/// <param name="dataSource">contains all the dynamic settings for the migration report.</param>
		/// <param name="pluginReportInfo">Contains Plugin specific report info</param>
		public void CreateReport(string dataSource, IPluginReportSummary pluginReportInfo)
		{
			StartTimer();

			// ReSharper disable once InconsistentNaming
			using (IPdfMigrationReport report = new PdfMigrationReport(FileName))
			{
				try
				{
					// Checked before OpenPdf; the FileLoadException is caught below and reported
					// as message 9013.
					if (FileAlreadyOpen())
						throw new FileLoadException();

					report.OpenPdf();
					report.WriteTitle(Title);
					WriteReportHeader(report, dataSource);
					WriteReportBody(report, pluginReportInfo.PluginShortName);
					WriteReportFooter(report);
				}
				catch (FileLoadException)
				{
					string message = string.Format(Status.GetMessageString(9013), FileName.ToLower());
					Status.Error(StatusArea.General, message, 9013);
				}
				catch (IOException ex)
				{
					Status.Error(StatusArea.General, Status.GetMessageString(9009), ex, 9009);
				}
				catch (Exception ex)
				{
					// Exceptions other than IO ones are only warned about rather than logged as
					// errors.
					Status.WarnOfError(StatusArea.General, Status.GetMessageString(9009), ex, 9009);
				}
				finally
				{
					StopTimer();
					// Runs before ClosePdf so the elapsed-time line is written into the PDF while
					// it is still open.
					LogTimeElapsed(report);
					report.ClosePdf();
				}
			}
		}

		private bool FileAlreadyOpen()
		{
			IFileAlreadyOpen test = new FileAlreadyOpen();

			return test.IsFileOpen(FileName);
		}

		protected virtual void WriteReportHeader
			(IPdfMigrationReport report, string datasource){}

		protected virtual void WriteReportBody(IPdfMigrationReport report, string pluginShortName)
		{
			Status.SortMessages();
			foreach (IStatusMessage message in Status.MessagesByDetailLevel(MessageDetailLevel.Detailed))
			{
				// AreaChanged must run before CodeChanged: it sets _currentArea for the mapper
				// lookup, and WriteNewAreaHeader clears _currentCode, so a non-empty code gets a
				// fresh code heading under each new area. For messages (Customers,"A"),
				// (Customers,"A"), (Suppliers,"A"), the output is Customers heading, code A, item,
				// item, Suppliers heading, code A, item.
				if (AreaChanged(message))
					WriteNewAreaHeader(report, message);
				if (CodeChanged(message))
					WriteNewCodeHeader(report, pluginShortName);
				report.WriteStatusItem(message.Description, message.Severity, PdfReportFonts.FontType.Normal);
			}
		}

		protected virtual void WriteReportFooter(IPdfMigrationReport report)
		{
			report.WriteBlankLine();
		}

		protected void WriteNewAreaHeader(IPdfMigrationReport report, IStatusMessage message)
		{
			report.WriteHeading(message.Area.GetDescription());
			_currentCode = "";
		}

		protected void WriteNewCodeHeader(IPdfMigrationReport report, string pluginName)
		{
			// Areas other than customers, suppliers and products have no mapper, so no code
			// heading is written for them.
			ICodeMapper mapper = GetCodeMapperForArea(_currentArea);
			if (mapper == null) return;
			string sageCode = mapper.GetSageCode(_currentCode, 0);
			report.WriteCodeHeader(_currentCode, sageCode, pluginName);
		}

		private ICodeMapper GetCodeMapperForArea(StatusArea area)
		{
			switch (area)
			{
				case StatusArea.Customers:
					return Mapping.CustomerCodes;
				case StatusArea.Suppliers:
					return Mapping.SupplierCodes;
				case StatusArea.Products:
					return Mapping.ProductCodes;
				default:
					return null;
			}
		}

		protected bool AreaChanged(IStatusMessage message)
		{
			// Compares with the stored area and stores the new one, so the result is true only for
			// the first message of each run of equal areas.
			if (message.Area == _currentArea) return false;
			_currentArea = message.Area;
			return true;
		}

		protected bool CodeChanged(IStatusMessage message)
		{
			if (message.Code == _currentCode) return false;
			_currentCode = message.Code;
			return true;
		}

		protected void StartTimer()
		{
			if (Profiling.ProfilingEnabled)
				_timer.Start();
		}

		protected void StopTimer()
		{
			if (Profiling.ProfilingEnabled)
				_timer.Stop();
		}

		protected void LogTimeElapsed(IPdfMigrationReport report)
		{
			if (Profiling.ProfilingEnabled)
			{
				// The elapsed time is shown as hours:minutes:seconds:milliseconds, so 1.5 seconds
				// prints as 00:00:01:500.
				string message = string.Format("Time to create {0}: {1}", Title, _timer.Elapsed.ToString(@"hh\:mm\:ss\:fff"));
				report.WriteStatusItem(message, StatusMessageSeverity.Text, PdfReportFonts.FontType.Normal);
			}
		}
	}

	public class SummaryReport : PdfReportBase
	{
		public SummaryReport(string pdfFileName, string title)
			: base(pdfFileName, title)
		{
		}

		protected override void WriteReportBody(IPdfMigrationReport report, string pluginShortName)
		{
			Status.SortMessages();

			foreach (IStatusMessage message in Status.MessagesByDetailLevel(MessageDetailLevel.Summary))
			{
				if (AreaChanged(message))
					WriteNewAreaHeader(report, message);
				if (CodeChanged(message))
					WriteNewCodeHeader(report, pluginShortName);
				report.WriteStatusItem(message.Description, message.Severity, PdfReportFonts.FontType.Normal);
			}
		}

		protected override void WriteReportHeader(IPdfMigrationReport report, string datasource)
		{
			report.WriteParagraph("#MigrationReport_SourceDataInfo# " + datasource, PdfReportFonts.FontType.Underline);

			// The two flags are tested independently, so both notes can appear.
			if (SageMigration.IsExportOnly)
				report.WriteStatusItem("#MigrationReport_ExportOnly#", StatusMessageSeverity.Text, PdfReportFonts.FontType.Normal);

			if (SageMigration.IsImportOnly)
				report.WriteStatusItem("#MigrationReport_ImportOnly#", StatusMessageSeverity.Text, PdfReportFonts.FontType.Normal);

			report.WriteBlankLine();
		}
	}
}
