using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Text helpers shared by the plugins; all of them accept null and give null or empty back.
    /// </summary>
    public static class StringExtensions
    {
        /// <summary>
        /// Nominal codes are at least four characters, zero-padded on the left, e.g. "10" gives "0010".
        /// </summary>
        private const int AccountCodeLength = 4;

        /// <summary>
        /// True for null, empty and white-space-only text.
        /// </summary>
        public static bool IsBlank(this string text)
        {
            return string.IsNullOrWhiteSpace(text);
        }

        /// <summary>
        /// Substring that never throws: a start past the end gives empty text and the length is
        /// cut to what is there.
        /// </summary>
        public static string SafeSubstring(this string text, int startIndex)
        {
            if (text == null || startIndex >= text.Length) return string.Empty;
            return text.Substring(startIndex < 0 ? 0 : startIndex);
        }

        public static string SafeSubstring(this string text, int startIndex, int length)
        {
            var rest = SafeSubstring(text, startIndex);
            return rest.Length > length ? rest.Substring(0, length) : rest;
        }

        public static string EscapeXML(this string text)
        {
            if (string.IsNullOrEmpty(text)) return text;
            return text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("\"", "&quot;").Replace("'", "&apos;");
        }

        public static string UnescapeXML(this string text)
        {
            if (string.IsNullOrEmpty(text)) return text;
            return text.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&quot;", "\"").Replace("&apos;", "'").Replace("&amp;", "&");
        }

        /// <summary>
        /// Removes { and }, so the text can be passed as a format string.
        /// </summary>
        public static string StripCurleyBraces(this string text)
        {
            return StripChars(text, "{}");
        }

        /// <summary>
        /// Text read through the database library can hold letters and their accents as separate
        /// characters; they are joined into single accented letters.
        /// </summary>
        public static string FixDBLibDiacritics(this string text)
        {
            return string.IsNullOrEmpty(text) ? text : text.Normalize(NormalizationForm.FormC);
        }

        /// <summary>
        /// Drops accents, e.g. "Crème Brûlée" gives "Creme Brulee".
        /// </summary>
        public static string RemoveDiacritics(this string text)
        {
            if (string.IsNullOrEmpty(text)) return text;

            var letters = text.Normalize(NormalizationForm.FormD)
                .Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark)
                .ToArray();
            return new string(letters).Normalize(NormalizationForm.FormC);
        }

        /// <summary>
        /// Removes characters that XML 1.0 cannot hold (control characters and lone surrogates).
        /// </summary>
        public static string StripIllegalXml(this string text)
        {
            if (string.IsNullOrEmpty(text)) return text;

            var result = new StringBuilder(text.Length);
            for (var i = 0; i < text.Length; i++)
            {
                if (XmlConvert.IsXmlChar(text[i]))
                {
                    result.Append(text[i]);
                }
                else if (i + 1 < text.Length && XmlConvert.IsXmlSurrogatePair(text[i + 1], text[i]))
                {
                    result.Append(text[i]).Append(text[++i]);
                }
            }
            return result.ToString();
        }

        public static string StripIllegalFilenameChars(string text)
        {
            return StripChars(text, new string(Path.GetInvalidFileNameChars()));
        }

        public static string StripSpaces(this string text)
        {
            return StripChars(text, " ");
        }

        /// <summary>
        /// Removes every character that appears in chars.
        /// </summary>
        public static string StripChars(this string text, string chars)
        {
            if (string.IsNullOrEmpty(text) || string.IsNullOrEmpty(chars)) return text;
            return new string(text.Where(c => chars.IndexOf(c) < 0).ToArray());
        }

        public static string PadAccount(this string account)
        {
            return account == null ? null : account.Trim().PadLeft(AccountCodeLength, '0');
        }

        public static string Repeat(this string text, int count)
        {
            return count <= 0 || string.IsNullOrEmpty(text) ? string.Empty : string.Concat(Enumerable.Repeat(text, count));
        }

        /// <summary>
        /// The text cut to at most maxLength characters.
        /// </summary>
        public static string Truncate(this string text, int maxLength)
        {
            return text == null || text.Length <= maxLength ? text : text.Substring(0, maxLength);
        }

        public static XmlDocument ToXmlDocument(this XDocument document)
        {
            var xmlDocument = new XmlDocument();
            using (var reader = document.CreateReader())
            {
                xmlDocument.Load(reader);
            }
            return xmlDocument;
        }

        public static XDocument ToXDocument(this XmlDocument document)
        {
            using (var reader = new XmlNodeReader(document))
            {
                reader.MoveToContent();
                return XDocument.Load(reader);
            }
        }
    }
}
