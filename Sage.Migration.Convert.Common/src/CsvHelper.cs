/*
 * Small helpers for CSV text. One joins values with commas. The other splits a signed amount into
 * a debit or a credit column and normalises how amounts are written.
 */
using System;
using System.Globalization;

namespace Sage.Migration.Convert.Common
{
    public class CsvHelper
    {
        internal string ToCsvString(params string[] args)
        {
            return String.Join(",", args);
        }
    }

    public class CsvAmountHelper
    {

        public bool IsDebit(string amount)
        {
            double value;
            // Parsing uses the current culture. Zero or unparseable text counts as neither a debit
            // nor a credit.
            return (double.TryParse(amount, out value) && value > 0);
        }

        public bool IsCredit(string amount)
        {
            double value;
            return (double.TryParse(amount, out value) && value < 0);
        }

        public string DebitAmount(string amount)
        {
            return IsDebit(amount) ? amount : String.Empty;
        }

        public string CreditAmount(string amount)
        {
            // Minus signs are stripped; for example, "-12.50" gives "12.50". For any nonzero
            // parseable amount, exactly one of DebitAmount and CreditAmount is filled.
            return IsCredit(amount) ? amount.Replace("-","") : String.Empty;
        }


        public string FormatAmount(Double amountAsString)
        {
            // The "R" round-trip format in the current culture lets the string overload parse the
            // value back without losing digits.
            return FormatAmount(amountAsString.ToString("R", CultureInfo.CurrentCulture));
        }

        /// <summary>
        /// Unparseable input and zero both give "0.00". Other values are written in the invariant
        /// culture with no padding: "12.5" stays "12.5", and in a culture with a comma decimal
        /// "12,5" becomes "12.5".
        /// </summary>
        public string FormatAmount(string amountAsString)
        {
            double value;
            string formattedParam = "0.00";
            if (double.TryParse(amountAsString, out value))
            {
                formattedParam = (value.CompareTo(System.Convert.ToDouble(0)) != 0) ? value.ToString(CultureInfo.InvariantCulture) : "0.00";
            }
            return formattedParam;
        }
    }
}
