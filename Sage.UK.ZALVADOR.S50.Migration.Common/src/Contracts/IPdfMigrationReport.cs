/*
 * PDF report writer contract that extends IDisposable, so callers can wrap it in a using block.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IPdfMigrationReport : IDisposable
        {
        void OpenPdf();
        void ClosePdf();

        void WriteTitle(string title);
        void WriteHeading(string heading);
        void WriteBlankLine();
        /// <summary>
        /// Paragraphs and status items take a PdfReportFonts.FontType, and status items also take a
        /// StatusMessageSeverity.
        /// </summary>
        void WriteParagraph(string value, PdfReportFonts.FontType fontType);
        /// <summary>
        /// Takes the current code, the Sage code and a plugin name together in one call.
        /// </summary>
        void WriteCodeHeader(string currentCode, string sageCode, string pluginName);
        void WriteStatusItem(string value, StatusMessageSeverity severity, PdfReportFonts.FontType fontType);
        }
    }
