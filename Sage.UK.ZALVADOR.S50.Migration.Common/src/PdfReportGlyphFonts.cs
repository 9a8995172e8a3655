/*
 * Loads a TrueType glyph font from a fixed Windows fonts path, with CP1252 encoding and embedding,
 * and builds orange, red and blue variants of it. All three are 9 points with style NORMAL and
 * differ only in colour. The constructor throws if the font file cannot be loaded.
 */
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class PdfReportGlyphFonts
    {
        private readonly Font _glyphfontBoldOrange;
        private readonly Font _glyphfontBoldRed;
        private readonly Font _glyphfontBoldBlue;
        private readonly Font _defaultText;

        public PdfReportGlyphFonts(Font defaultText)
        {
            BaseFont basefont = BaseFont.CreateFont(@"C:\windows\fonts\webdings.ttf",
                BaseFont.CP1252, BaseFont.EMBEDDED);
            _glyphfontBoldOrange = new Font(basefont, 9, Font.NORMAL, BaseColor.Orange);
            _glyphfontBoldRed = new Font(basefont, 9, Font.NORMAL, BaseColor.Red);
            _glyphfontBoldBlue = new Font(basefont, 9, Font.NORMAL, BaseColor.Blue);
            _defaultText = defaultText;
        }

        /// <summary>
        /// Returns a new chunk on each call. Error and Warn share the same glyph text in red and
        /// orange, Info shows "i" in blue, and every other severity gets two spaces in the supplied
        /// text font.
        /// </summary>
        public Chunk GetSeverityIcon(StatusMessageSeverity severity)
        {
            switch (severity)
            {
                case StatusMessageSeverity.Error: return new Chunk(" ê ", _glyphfontBoldRed);
                case StatusMessageSeverity.Warn: return new Chunk(" ê ", _glyphfontBoldOrange);
                case StatusMessageSeverity.Info: return new Chunk(" i ", _glyphfontBoldBlue);
                default: return new Chunk("  ", _defaultText);
            }
        }
    }
}
