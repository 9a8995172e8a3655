using System;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.VisualBasic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Helpers that stop spreadsheet programs from treating exported text as a formula or command,
	/// and that quote values for CSV.
	/// </summary>
	public static class ExcelSafety
	{
		/// <summary>
		/// function to return true if first character is a '@', '+', '-' or '='
		/// </summary>
		/// <param name="sValue"></param>
		/// <returns></returns>
		private static bool StartsWithInvalidCharacter( string sValue )
		{
			char cChar = sValue[ 0 ];
			// quit early on if it is a numeric(could be negative number)
			if ( Information.IsNumeric( sValue ) )
				return false;

			return cChar == '@' || cChar == '-' || cChar == '+' || cChar == '=';
		}

		/// <summary>
		/// function to return true if string contains a string which could be interpreted as a command
		/// (ignore case)
		/// </summary>
		/// <param name="sValue"></param>
		/// <returns></returns>
		private static bool ContainsIllegalString( string sValue )
		{
			if ( CheckIllegalString( sValue, "cmd|" ) ) return true;
			if ( CheckIllegalString( sValue, "=HYPERLINK" ) ) return true;
			if ( CheckIllegalString( sValue, "=DDE" ) ) return true;
			if ( CheckIllegalString( sValue, "IMPORTXML" ) ) return true;

			return false;
		}

		private static bool CheckIllegalString( string sValue, string sSearchString )
		{
			// Spaces are removed first, so a value like "= HYPERLINK" is caught too.
			return StringExtensions.StripSpaces( sValue ).Contains( sSearchString, StringComparison.OrdinalIgnoreCase ); // some of these illegal strings may contain spaces in readable versions
		}

		/// <summary>
		/// returns true if string does not contain any of these characters in the first position:
		/// '@', '-', '+', '='
		/// </summary>
		/// <param name="sValue"></param>
		/// <returns></returns>
		public static bool IsExcelSafeString( this string sValue )
		{
			if ( string.IsNullOrWhiteSpace( sValue ) )
				return true;

			if ( StartsWithInvalidCharacter( sValue ) )
				return false;

			// bail out early
			if ( ContainsIllegalString( sValue ) )
				return false;

			return true;
		}

		/// <summary>
		/// returns a string with a leading space if it contains any of these initial characters '@', '-', '+', '='
		/// </summary>
		/// <param name="sValue"></param>
		/// <returns></returns>
		public static string AsExcelSafeString( this string sValue )
		{
			if ( string.IsNullOrWhiteSpace( sValue ) )
				return sValue;

			// The leading space is added before the check for command strings, so a value can end
			// up both prefixed and bracketed, e.g. "=DDE(x)" becomes "[ =DDE(x)]".
			if ( StartsWithInvalidCharacter( sValue ) )
				sValue = ' ' + sValue;

			// change it to be a string rather than a command
			if ( ContainsIllegalString( sValue ) )
				sValue = '[' + sValue + ']';

			return sValue;
		}

        public static bool Contains(this string source, string toCheck, StringComparison comp)
        {
            if (source == null)
                return false;
            return source.IndexOf(toCheck, comp) >= 0;
        }

        /// <summary>
        /// Returns an empty string for null or empty input. A field is quoted only when it contains
        /// a comma, a quote, CR or LF, or is a run of more than 12 digits.
        /// </summary>
        public static string FormatForExcel(this string text)
        {
            if (string.IsNullOrEmpty(text))
                return string.Empty;

            // This is a digits-only test, so "1234567890123" (13 digits) counts as a long number,
            // but "-1234567890123" does not.
            bool isLongNumber = text.Length > 12 && IsNumeric(text);

            // Check whether the field needs to be formatted because of carriage returns, line feeds, quotes, commas or long numbers.
            if (!(text.Contains(",") || text.Contains("\"") || text.Contains("\r") || text.Contains("\n") || isLongNumber))
                return text;

            // Enclose the field in quotation marks.
            StringBuilder EnclosedString = new StringBuilder();
            EnclosedString.Append("\"");

            // Double up on any quotation marks found in the input.
            foreach (char TestChar in text)
            {
                EnclosedString.Append(TestChar);
                if (TestChar == '\"')
                    EnclosedString.Append("\"");
            }

            // Final quotation mark.
            EnclosedString.Append("\"");

            // For a long number, a tab is added after the closing quote, so the field is not read
            // as a plain number and its digits are kept.
            if (isLongNumber)
                EnclosedString.Append("\t");

            // Return the result.
            return EnclosedString.ToString();
        }

        private static bool IsNumeric(string str)
        {
            Regex isNumber = new Regex(@"^[0-9]+$");

            if (string.IsNullOrWhiteSpace(str))
                return false;

            return isNumber.IsMatch(str);      
        }
	}
}
