/*
 * Implements the PDF report interface with empty methods: every open, close and write call returns
 * at once without creating a file or reading the fonts, so code that drives a report runs
 * unchanged and produces nothing.
 */
using System;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// PDF writer that does nothing. Fonts stay null unless a caller sets them, and Dispose only
    /// suppresses finalization.
    /// </summary>
    public class NullPdfMigrationReport : IPdfMigrationReport
    {
        public PdfReportFonts Fonts { get; set; }

        public PdfReportGlyphFonts GlythFonts { get; set; }

        /// <summary>
        /// No stream or document is created here, so ClosePdf and Dispose have nothing to release
        /// afterwards.
        /// </summary>
        public void OpenPdf()
        {
        }

        public void ClosePdf()
        {
        }

        public void WriteTitle(string title)
        {
        }

        public void WriteHeading(string heading)
        {
        }

        public void WriteBlankLine()
        {
        }

        public void WriteParagraph(string value, PdfReportFonts.FontType fontType)
        {
        }

        public void WriteCodeHeader(string currentCode, string sageCode, string pluginName)
        {
        }

        /// <summary>
        /// Table rows and severity icons are ignored too, so GlythFonts is never read by this
        /// class.
        /// </summary>
        public void WriteStatusItem(string value, StatusMessageSeverity severity, PdfReportFonts.FontType fontType)
        {
        }

        public void Dispose()
        {
            GC.SuppressFinalize(this);
        }
    }
}
