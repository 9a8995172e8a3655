using System.IO;
using System.Text;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Reader over XML text that skips characters XML 1.0 does not allow (such as control
    /// characters from source data), so the text can be parsed afterwards.
    /// </summary>
    public class XmlSanitizingStream : StreamReader
    {
        public XmlSanitizingStream(Stream stream, Encoding encoding)
            : base(stream, encoding)
        {
        }

        public override int Read()
        {
            int c;
            // Surrogate halves are kept; they are legal in pairs.
            while ((c = base.Read()) != -1 && !XmlConvert.IsXmlChar((char)c) && !char.IsSurrogate((char)c))
            {
            }
            return c;
        }

        public override int Peek()
        {
            int c;
            while ((c = base.Peek()) != -1 && !XmlConvert.IsXmlChar((char)c) && !char.IsSurrogate((char)c))
            {
                base.Read();
            }
            return c;
        }

        public override string ReadToEnd()
        {
            return base.ReadToEnd().StripIllegalXml();
        }
    }
}
