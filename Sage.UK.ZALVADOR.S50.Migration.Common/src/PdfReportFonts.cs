/*
 * Builds the report's three text fonts once, in the constructor, and hands them out by FontType.
 * Normal and Bold are 8-point fonts; Underline is a 9-point bold font without an underline style.
 */
using iTextSharp.text;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class PdfReportFonts
    {
        private readonly Font _fontNormal;
        private readonly Font _fontBold;
        private readonly Font _fontUnderline;

        public enum FontType
        {
            Normal, Bold, Underline
        }

        public PdfReportFonts()
        {
            _fontNormal = FontFactory.GetFont("Tahoma", 8, Font.NORMAL);
            _fontBold = FontFactory.GetFont("Tahoma", 8, Font.BOLD);
            _fontUnderline = FontFactory.GetFont("Tahoma", 9, Font.BOLD);
        }

        /// <summary>
        /// Hands back the same shared Font instance on every call. A value outside the enum falls
        /// back to the normal font.
        /// </summary>
        public Font UseFont(FontType font)
        {
            switch (font)
            {
                case FontType.Normal: return _fontNormal;
                case FontType.Bold: return _fontBold;
                case FontType.Underline: return _fontUnderline;
                default: return _fontNormal;
            }
        }
    }
}
