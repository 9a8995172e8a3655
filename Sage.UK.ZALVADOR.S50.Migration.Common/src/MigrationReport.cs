/*
 * Builds a PDF summary of migration status messages with iTextSharp. CreatePdf opens a timestamped
 * file named from the company, writes a centred title, a source-data header with export-only or
 * import-only notes, and then a body that walks the sorted Status messages. The body writes an
 * area heading whenever the area changes and, for customer, supplier and product areas, a code
 * heading whenever the message code changes, before each message line. The current area and code
 * live in fields across that loop. Failures are reported through Status, and ClosePdf runs in a
 * finally block before the file name is returned.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;
using Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class MigrationReport : IMigrationReport, IDisposable
    {
        private LocalizedDocument _pdfDoc;
        private FileStream _pdfFile;
        private Font _fontNormal;
        private Font _fontBold;
        private Font _fontUnderline;
        private Font _glyphfontBoldOrange;
        private Font _glyphfontBoldRed;
        private Font _glyphfontBoldBlue;
        private string _outputFolder;
        /// <summary>
        /// Code of the message last written; each new area heading resets it to empty.
        /// </summary>
        private string _currentCode = string.Empty;
        /// <summary>
        /// Starts at -1 so that the first message counts as a new area unless its area has the
        /// value -1.
        /// </summary>
        private StatusArea _currentArea = (StatusArea)(-1);
        private bool _disposed;
        /// <summary>
        /// Runs only while profiling is enabled; LogTimeElapsed writes its reading into the report.
        /// </summary>
        private readonly Stopwatch _timer = new Stopwatch();

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Releases the document before the stream and nulls both; once _disposed is set, later
        /// calls do nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // Perform the Dispose() in here...
                    if (_pdfDoc != null)
                    {
                        _pdfDoc.Dispose();
                        _pdfDoc = null;
                    }
                    if (_pdfFile != null)
                    {
                        _pdfFile.Dispose();
                        _pdfFile = null;
                    }
                }
            }
            _disposed = true;
        }

        /// <summary>
        /// The steps must run in this order, because OpenPdf creates the stream, document and fonts
        /// that every Write call uses. An exception from any step is logged as message 9009 instead
        /// of propagating. The method returns the file path, or an empty string if the stream was
        /// never created.
        /// </summary>
        public String CreatePdf(string outputFolder, string dataSource, IPluginReportSummary pluginReport)
        {
            try
            {
                _outputFolder = outputFolder;

                StartTimer();

                OpenPdf(pluginReport);
                WriteTitle("#MigrationSummaryReport_Title#");
                WriteReportHeader(dataSource);
                WriteBody(pluginReport);
                WriteFooter();

            } catch (Exception e)
            {
                Status.WarnOfError(StatusArea.General, Status.GetMessageString(9009), e, 9009);
            } finally
            {
                StopTimer();
                // Runs before ClosePdf because it writes the duration into the still-open
                // document.
                LogTimeElapsed();
                ClosePdf();
            }
            return (PdfName);
        }

        private void CreatePdfInstance(IPluginReportSummary exportplugin)
        {
            // The file name comes from the company name plus " Report", with "PDF" passed as the
            // extension argument; FileMode.Create replaces any existing file of that name.
            _pdfFile =
                new FileStream(
                    CommonFunctions.DateTimeStampFile(_outputFolder, exportplugin.CompanyName + " Report", "PDF"),
                    FileMode.Create);

            _pdfDoc = new LocalizedDocument(PageSize.A4, 25, 25, 30, 30);

            // Binds a writer to the document and the stream; this has to happen before the
            // document is opened for the content to reach the file.
            PdfWriter.GetInstance(_pdfDoc, _pdfFile);

            CreateFonts();
        }

        private void WriteTitle(string title)
        {
            _pdfDoc.Add(new LocalizedParagraph(title, _fontUnderline) { Alignment = Element.ALIGN_CENTER });
            WriteBlankLine();
        }

        /// <summary>
        /// Sorting comes first because the change checks compare each message only with the one
        /// before it; unsorted areas A, B, A would produce three area headings instead of two.
        /// </summary>
        private void WriteBody(IPluginReportSummary pluginReport)
        {
            Status.SortMessages();

            foreach (IStatusMessage message in Status.Messages)
            {
                if (AreaChanged(message))
                {
                    WriteNewAreaHeader(message);
                }
                // The area check runs first because a new area resets _currentCode to empty, so
                // the first message of that area normally also gets a code heading; only a message
                // with an empty code skips it.
                if (CodeChanged(message))
                {
                    // By this point CodeChanged has already stored the message's code in
                    // _currentCode, which the header then uses.
                    WriteNewCodeHeader(pluginReport.PluginShortName);
                }
                WriteStatusItem(message.Description, message.Severity, _fontNormal);
            }
        }

        private void WriteReportHeader(string datasource)
        {
            WriteParagraph("#MigrationReport_SourceDataInfo# " + datasource, _fontUnderline);
            if (SageMigration.IsExportOnly)
            {
                WriteStatusItem("#MigrationReport_ExportOnly#", StatusMessageSeverity.Text, _fontNormal);
            }
            if (SageMigration.IsImportOnly)
            {
                WriteStatusItem("#MigrationReport_ImportOnly#", StatusMessageSeverity.Text, _fontNormal);
            }
            WriteBlankLine();
        }

        private void WriteNewAreaHeader(IStatusMessage message)
        {
            // The heading text is the description attribute of the StatusArea value, read through
            // EnumExtensions.
            WriteHeading(EnumExtensions.GetDescription<StatusArea>(message.Area));
            _currentCode = "";
        }

        /// <summary>
        /// Records the new area as a side effect, so a second call with the same message returns
        /// false.
        /// </summary>
        private bool AreaChanged(IStatusMessage message)
        {
            if (message.Area != _currentArea)
            {
                _currentArea = message.Area;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Writes a code heading only in the customer, supplier and product areas, each translating
        /// the source code through its own code table; any other area gets no code heading.
        /// </summary>
        private void WriteNewCodeHeader(string pluginname)
        {
            string sagecode;
            switch (_currentArea)
            {
                case StatusArea.Customers:
                    sagecode = CustomerCodes.GetSageCode(_currentCode);
                    WriteCodeHeader(_currentCode, sagecode, pluginname);
                    break;
                case StatusArea.Suppliers:
                    sagecode = SupplierCodes.GetSageCode(_currentCode);
                    WriteCodeHeader(_currentCode, sagecode, pluginname);
                    break;
                case StatusArea.Products:
                    sagecode = ProductCodes.GetSageCode(_currentCode);
                    WriteCodeHeader(_currentCode, sagecode, pluginname);
                    break;
            }
        }

        /// <summary>
        /// The word is "remains" when the two codes are equal and "becomes" otherwise, so C1 and C1
        /// gives "remains C1" while C1 and C2 gives "becomes C2". The line is formatted with the
        /// invariant culture and written in the bold font.
        /// </summary>
        private void WriteCodeHeader(string currentcode, string sagecode, string pluginname)
        {
            WriteBlankLine();
            WriteParagraph(
                string.Format(CultureInfo.InvariantCulture, "     {0} Code {1}: ({2} {3} in {4})", pluginname, currentcode,
                              sagecode == currentcode ? "remains" : "becomes", sagecode, "Sage"), _fontBold);
        }

        /// <summary>
        /// Like AreaChanged, it updates the tracked code whenever it returns true.
        /// </summary>
        private bool CodeChanged(IStatusMessage message)
        {
            if (message.Code != _currentCode)
            {
                _currentCode = message.Code;
                return true;
            }
            return false;
        }

        private void WriteFooter()
        {
            WriteBlankLine();
        }

        private void WriteHeading(string heading)
        {
            WriteBlankLine();
            WriteParagraph(heading, _fontUnderline);
        }

        /// <summary>
        /// Sets the author, creator and subject; OpenPdf calls it before the document is opened.
        /// </summary>
        private void WriteMetaInformation()
        {
            _pdfDoc.AddAuthor("Sage Migration Tool (beta)");
            _pdfDoc.AddCreator("#MigrationReport_Creator#");
            _pdfDoc.AddSubject("#MigrationReport_Subject#");
        }

        /// <summary>
        /// The font held as "underline" is a 9-point bold font with no underline style. The glyph
        /// fonts load a TrueType file from a fixed Windows fonts path with CP1252 encoding and
        /// embed it; if the file is missing, the exception is caught in CreatePdf.
        /// </summary>
        private void CreateFonts()
        {
            _fontNormal = FontFactory.GetFont("Tahoma", 8, Font.NORMAL);
            _fontBold = FontFactory.GetFont("Tahoma", 8, Font.BOLD);
            _fontUnderline = FontFactory.GetFont("Tahoma", 9, Font.BOLD);
            BaseFont basefont = BaseFont.CreateFont(@"C:\windows\fonts\webdings.ttf",
                BaseFont.CP1252, BaseFont.EMBEDDED);
            _glyphfontBoldOrange = new Font(basefont, 9, Font.NORMAL, BaseColor.Orange);
            _glyphfontBoldRed = new Font(basefont, 9, Font.NORMAL, BaseColor.Red);
            _glyphfontBoldBlue = new Font(basefont, 9, Font.NORMAL, BaseColor.Blue);
        }

        private void OpenPdf(IPluginReportSummary exportplugin)
        {
            CreatePdfInstance(exportplugin);
            WriteMetaInformation();
            _pdfDoc.Open();
        }

        /// <summary>
        /// The null checks let this run after OpenPdf failed partway. The document is closed before
        /// its stream.
        /// </summary>
        private void ClosePdf()
        {
            if (_pdfDoc != null)
            {
                _pdfDoc.Close();
            }
            if (_pdfFile != null)
            {
                _pdfFile.Close();
            }
        }

        private string PdfName
        {
            // FileStream.Name gives the absolute path, and it stays available after ClosePdf
            // because the field is not cleared there.
            get { return _pdfFile != null ? _pdfFile.Name : string.Empty; }
        }

        private void WriteBlankLine()
        {
            _pdfDoc.Add(new LocalizedParagraph(" ", _fontNormal));
        }

        /// <summary>
        /// Writes two spaces and a severity icon, then the XML-unescaped text one row at a time.
        /// For example, "A\r\nB" writes "A", a newline, 21 spaces, "B" and a newline.
        /// </summary>
        private void WriteStatusItem(string value, StatusMessageSeverity severity, Font font)
        {
            _pdfDoc.Add(new Chunk("  ", font));
            _pdfDoc.Add(GetSeverityIcon(severity));

            // The text is split only on CRLF, so a lone "\n" stays inside a single row.
            string[] rows = Regex.Split(value.UnescapeXML(), @"\r\n");
            for (int i = 0; i < rows.Count(); i++)
            {
                if (i != 0)
                {
                    // Continuation rows are indented by 21 spaces so that they sit under the first
                    // row's text rather than under the icon.
                    _pdfDoc.Add(new Chunk(new string(' ', 21), font));
                }
                _pdfDoc.Add(new Chunk(rows[i], font));
                _pdfDoc.Add(new Chunk(Environment.NewLine, font));
            }
        }

        /// <summary>
        /// Error and Warn share the same glyph text and differ only in colour. Text and any other
        /// severity get two plain spaces in the normal font.
        /// </summary>
        private Chunk GetSeverityIcon(StatusMessageSeverity severity)
        {
            switch (severity)
            {
                case StatusMessageSeverity.Error: return new Chunk(" ê ", _glyphfontBoldRed);
                case StatusMessageSeverity.Warn: return new Chunk(" ê ", _glyphfontBoldOrange);
                case StatusMessageSeverity.Info: return new Chunk(" i ", _glyphfontBoldBlue);
                default: return new Chunk("  ", _fontNormal);
            }
        }

        private void WriteParagraph(string value, Font font)
        {
            _pdfDoc.Add(new LocalizedParagraph(value.UnescapeXML(), font));
        }

        /// <summary>
        /// Writes into the configured output folder and discards the returned path. This catch also
        /// covers exceptions raised from CreatePdf's own finally block.
        /// </summary>
        public void CreateReport(string dataSource, IPluginReportSummary pluginReport)
        {
            try
            {
                CreatePdf(SageMigration.OutputFolder, dataSource, pluginReport);
            }
            catch (Exception e)
            {
                Status.WarnOfError(StatusArea.General, Status.GetMessageString(9009), e, 9009);
            }
        }

        public bool HasContent
        {
            get; private set;
        }

        private void StartTimer()
        {
            if (!Profiling.ProfilingEnabled) { return; }
            _timer.Start();
        }

        private void StopTimer()
        {
            if (!Profiling.ProfilingEnabled) { return; }
            _timer.Stop();
        }

        private void LogTimeElapsed()
        {
            if (!Profiling.ProfilingEnabled) { return; }
            // The elapsed time is formatted as hours:minutes:seconds:milliseconds, so 65.25
            // seconds prints as 00:01:05:250.
            WriteStatusItem(string.Format("CreatePdf Duration: {0}", _timer.Elapsed.ToString(@"hh\:mm\:ss\:fff")), StatusMessageSeverity.Text, _fontNormal);
        }
    }
}
