/*
 * An iTextSharp paragraph whose four constructors each pass the text through
 * ResourceUtil.ReplaceString before it reaches the base constructor. The leading and the font are
 * passed on unchanged.
 */
using iTextSharp.text;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;



namespace Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects
{
    public class LocalizedParagraph : Paragraph
    {
        public LocalizedParagraph(string str) : base(ResourceUtil.ReplaceString(str))
        { }

        public LocalizedParagraph(float leading, string str) : base(leading, ResourceUtil.ReplaceString(str))
        { }

        public LocalizedParagraph(string str, Font font) : base(ResourceUtil.ReplaceString(str), font)
        { }

        public LocalizedParagraph(float leading, string str, Font font) : base(leading, ResourceUtil.ReplaceString(str), font)
        { }
    }
}
