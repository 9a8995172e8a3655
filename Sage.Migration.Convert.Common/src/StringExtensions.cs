using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    internal static class StringExtensions
    {
        /// <summary>
        /// Blank text becomes an empty string, so no field is ever written as null.
        /// </summary>
        public static string FormatConversionForExcel(this string text)
        {
            if ( text.IsBlank() )
            {
                return string.Empty;
            }

            //when exporting files we need to remove accents
            text = text.RemoveDiacritics();

            //since we are using csv file format, line feeds will break a record
            if ( text.Contains("\n") )
            {
                // Only "\n" is replaced. A "\r" before it is left in the field.
                text = text.Replace("\n", " ");
            }

            // Final escaping is done by ExcelSafety after the accent and line-feed changes.
            return ExcelSafety.FormatForExcel(text);
        }
    }
}
