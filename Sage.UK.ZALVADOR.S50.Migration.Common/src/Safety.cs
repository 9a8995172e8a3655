/*
 * Static helpers that read XML attributes and fit imported field values to limits without
 * throwing. Missing or unparsable input becomes an empty string, zero or a fixed date, and the
 * warning variants report through Status before returning their fallback.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System;
    using System.Xml.Linq;

    /// <summary>
    ///     Utility class for extracting data with values from related to supplied key
    /// </summary>
    public static class Safety
    {
        /// <summary>
        ///     Rather than risk an exception, if no data is found returns empty string.
        /// </summary>
        /// <param name="element"></param>
        /// <param name="attributekey"></param>
        /// <returns></returns>
        public static string AttributeValue(this XElement element, string attributekey)
        {
            var att = element.Attribute(attributekey);

            if (att == null) return string.Empty;

            return att.Value;
        }

        /// <summary>
        ///     Rather than risk an exception, if no data is found returns 0
        /// </summary>
        /// <returns></returns>
        public static byte AttributeByteValue(XElement element, string attributekey)
        {
            var att = element.Attribute(attributekey);

            byte result = 0;

            // TryParse leaves result at 0 on failure, so non-numeric text or values outside 0 to
            // 255 also give 0.
            if (att != null) byte.TryParse(att.Value, out result);

            return result;
        }

        public static string Truncate(string input, int maxlength)
        {
            // Null and empty input both come back as an empty string.
            if (string.IsNullOrEmpty(input)) return string.Empty;

            // Example: "ABCDEF" with maxlength 4 returns "ABCD"; a value no longer than maxlength
            // is returned unchanged.
            if (input.Length > maxlength) return input.SafeSubstring(0, maxlength);

            return input;
        }

        public static string TruncateAndWarn(StatusArea area,
            string fieldname,
            string fieldvalue,
            int maxlength,
            string importtype,
            string parentcode)
        {
            if (string.IsNullOrEmpty(fieldvalue)) return string.Empty;

            // Only values longer than maxlength are warned about; a value exactly maxlength long
            // passes through silently.
            if (fieldvalue.Length > maxlength)
            {
                Status.WarnOfTruncation(area,
                    importtype,
                    parentcode,
                    fieldname,
                    fieldvalue,
                    maxlength);
                // The warning carries the full original value and the limit, while the caller gets
                // only the cut value.
                return fieldvalue.SafeSubstring(0, maxlength);
            }

            return fieldvalue;
        }

        public static string OmitAndWarn(StatusArea area,
            string fieldname,
            string fieldvalue,
            int maxlength,
            string importtype,
            string parentcode)
        {
            if (string.IsNullOrEmpty(fieldvalue)) return string.Empty;

            if (fieldvalue.Length > maxlength)
            {
                // As the name says, the value is dropped rather than returned truncated.
                Status.WarnOfOmission(area,
                    importtype,
                    parentcode,
                    fieldname,
                    fieldvalue,
                    maxlength);
                return string.Empty;
            }

            return fieldvalue;
        }

        /// <summary>
        /// The int is read as an OLE Automation day count through FromOADate; values outside its
        /// supported range throw, which the catch turns into a warning.
        /// </summary>
        public static DateTime ConvertTasDateAndWarn(StatusArea area,
            string fieldname,
            int fieldvalue,
            string importtype,
            string parentcode)
        {
            var result = DateTime.MinValue;

            try
            {
                result = DateTime.FromOADate(fieldvalue);
            }
            catch (Exception)
            {
                Status.WarnOfInvalidDate(area, importtype, parentcode, fieldname, fieldvalue);
                // On failure a fixed fallback date is returned instead, so the initial MinValue is
                // overwritten on both paths.
                result = new DateTime(1980, 1, 1);
            }

            return result;
        }
    }
}
