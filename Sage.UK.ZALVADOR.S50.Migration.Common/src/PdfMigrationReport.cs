/*
 * Wraps one PDF file for report writers. The constructor stores the target path and builds the
 * text and glyph fonts. OpenPdf creates the file, the document and the writer; the Write methods
 * then add titles, headings, paragraphs, code headers and status items, and ClosePdf or Dispose
 * finish the file. Callers must call OpenPdf before writing, since only WriteStatusItem checks for
 * an unopened document. A status item whose text starts with "<#ROW" becomes a borderless table
 * row, with column widths read from that prefix.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using iTextSharp.text;
using iTextSharp.text.pdf;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class PdfMigrationReport : IPdfMigrationReport
    {
        private LocalizedDocument _pdfDoc;
        private FileStream _pdfFile;
        private readonly string _pdfFileName;
        private bool _disposed;
        public PdfReportFonts Fonts { get; set; }

        /// <summary>
        /// Built from the normal text font, which it uses for severities that have no icon.
        /// </summary>
        public PdfReportGlyphFonts GlythFonts { get; set; }

        /// <summary>
        /// Fonts are built here rather than in OpenPdf, so a missing glyph font file makes
        /// construction fail before any file is created.
        /// </summary>
        public PdfMigrationReport(string pdfFileName)
        {
            _pdfFileName = pdfFileName;
            CreateFonts();
        }

        public void OpenPdf()
        {
            // FileMode.Create replaces an existing file at this path.
            _pdfFile = new FileStream(_pdfFileName, FileMode.Create);
            _pdfDoc = new LocalizedDocument(PageSize.A4, 25, 25, 30, 30);

            PdfWriter.GetInstance(_pdfDoc, _pdfFile);
            WriteMetaInformation();

            _pdfDoc.Open();
        }

        /// <summary>
        /// If the document was never opened, this returns without touching the stream. Otherwise
        /// the document is closed before the stream.
        /// </summary>
        public void ClosePdf()
        {
            if (_pdfDoc == null)
            {
                return;
            }
            _pdfDoc.Close();
            if (_pdfFile == null)
            {
                return;
            }
            _pdfFile.Close();
        }

        private void CreateFonts()
        {
            Fonts = new PdfReportFonts();
            GlythFonts = new PdfReportGlyphFonts(Fonts.UseFont(PdfReportFonts.FontType.Normal));
        }

        private void WriteMetaInformation()
        {
            _pdfDoc.AddAuthor("Sage Migration Tool (beta)");
            _pdfDoc.AddCreator("#MigrationReport_Creator#");
            _pdfDoc.AddSubject("#MigrationReport_Subject#");
        }

        public void WriteTitle(string title)
        {
            _pdfDoc.Add(new LocalizedParagraph(title, Fonts.UseFont(PdfReportFonts.FontType.Underline)) { Alignment = Element.ALIGN_CENTER});
            WriteBlankLine();
        }

        public void WriteHeading(string heading)
        {
            WriteBlankLine();
            WriteParagraph(heading, PdfReportFonts.FontType.Underline);
        }

        public void WriteBlankLine()
        {
            _pdfDoc.Add(new LocalizedParagraph(" ", Fonts.UseFont(PdfReportFonts.FontType.Normal)));
        }

        public void WriteParagraph(string value, PdfReportFonts.FontType fontType)
        {
            _pdfDoc.Add(new LocalizedParagraph(value.UnescapeXML(), Fonts.UseFont(fontType)));
        }

        /// <summary>
        /// The word is "remains" when the two codes are equal and "becomes" otherwise, so C1 and C2
        /// gives "becomes C2". The line uses the invariant culture and the bold font.
        /// </summary>
        public void WriteCodeHeader(string currentCode, string sageCode, string pluginName)
        {
            WriteBlankLine();
            var codeChange = sageCode == currentCode ? "remains" : "becomes";
            var headerCode = String.Format(CultureInfo.InvariantCulture, "     {0} Code {1}: ({2} {3} in {4})", pluginName, currentCode, codeChange, sageCode, "Sage");
            WriteParagraph(headerCode, PdfReportFonts.FontType.Bold);
        }

        /// <summary>
        /// This returns silently before OpenPdf or after Dispose. Table rows skip the XML
        /// unescaping and CRLF splitting that plain text gets.
        /// </summary>
        public void WriteStatusItem(string value, StatusMessageSeverity severity, PdfReportFonts.FontType fontType)
        {
            if (_pdfDoc == null)
            {
                return;
            }

            Font fontToUse = Fonts.UseFont(fontType);
            if (IsTableRow(value))
            {
                var columnWidths = ParseColWidths(value);
                var table = new PdfPTable(columnWidths.Count);
                // TotalWidth is the sum of the parsed widths, while SetWidths treats them as
                // proportions. WidthPercentage then sizes the table to 99% of the page's content
                // width.
                table.TotalWidth = columnWidths.Sum();
                table.SetWidths(columnWidths.ToArray());
                table.WidthPercentage = 99;
                // The cells are the tab-separated values after "#>". For "<#ROW10,40,50#>a\tb",
                // that gives "a" and "b".
                string[] cells = value.Substring(value.IndexOf("#>")+2).Split('\t');

                // The icon fills the first column, so the width list has to count it: three widths
                // fit the icon plus two values.
                table.AddCell(CreateCell(GlythFonts.GetSeverityIcon(severity)));
                foreach (var cell in cells)
                {
                    table.AddCell(CreateCell(new Chunk(cell, fontToUse)));
                }

                _pdfDoc.Add(table);
                return;
            }

            _pdfDoc.Add(new Chunk("  ", fontToUse));
            _pdfDoc.Add(GlythFonts.GetSeverityIcon(severity));

            string[] rows = Regex.Split(value.UnescapeXML(), @"\r\n");
            for (int i = 0; i < rows.Count(); i++)
            {
                if (i != 0)
                {
                    _pdfDoc.Add(new Chunk(new string(' ', 21), fontToUse));
                }
                _pdfDoc.Add(new Chunk(rows[i],fontToUse));
                _pdfDoc.Add(new Chunk(Environment.NewLine, fontToUse));
            }
        }

        /// <summary>
        /// Cells have no border and a fixed height of 18, whatever their content.
        /// </summary>
        private PdfPCell CreateCell(Chunk chunk)
        {
            var retVal = new PdfPCell();
            retVal.AddElement(chunk);
            retVal.Border = 0;
            retVal.BorderColor = new BaseColor(255, 255, 255);
            retVal.FixedHeight = 18f;
            return retVal;
        }

        /// <summary>
        /// For "&lt;#ROW10,40,50#&gt;…" it takes "&lt;#ROW10,40,50", removes "&lt;#ROW" and splits
        /// on commas, giving 10, 40 and 50. The value must contain "#&gt;", otherwise Substring
        /// receives -1 and throws.
        /// </summary>
        private System.Collections.Generic.List<float> ParseColWidths(string value)
        {
            string[] colWidthStrings = value.Substring(0, value.IndexOf("#>")).Replace("<#ROW", "").Split(',');
            var colWidths = new System.Collections.Generic.List<float>();
            foreach (string colWidth in colWidthStrings)
            {
                // The widths are parsed with the current culture, so the decimal separator depends
                // on the machine.
                colWidths.Add(float.Parse(colWidth));
            }
            return colWidths;
        }

        private bool IsTableRow(string value)
        {
            // The check is an ordinal, case-sensitive match of the prefix at the start of the
            // text.
            return value.StartsWith("<#ROW");
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Releases the document before the stream and nulls both; after the first call, _disposed
        /// makes later calls do nothing.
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
    }
}
