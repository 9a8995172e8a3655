using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Helpers shared by the Sage 50 CA pages, records and exporters: the query texts, the export
    /// date filter, the company files and the formatting of company values.
    /// </summary>
    public static class Utility
    {
        /// <summary>
        /// Province names by the province number Sage 50 keeps for the company.
        /// </summary>
        private static readonly string[] ProvinceNames =
        {
            "Alberta", "British Columbia", "Manitoba", "New Brunswick", "Newfoundland and Labrador",
            "Northwest Territories", "Nova Scotia", "Nunavut", "Ontario", "Prince Edward Island",
            "Quebec", "Saskatchewan", "Yukon"
        };

        /// <summary>
        /// Short date formats and separators by the indexes Sage 50 keeps in the company options.
        /// </summary>
        private static readonly string[] ShortDateFormats = { "MM{0}dd{0}yyyy", "dd{0}MM{0}yyyy", "yyyy{0}MM{0}dd" };
        private static readonly string[] ShortDateSeparators = { "/", "-", "." };

        /// <summary>
        /// The embedded query resource "&lt;AssemblyName&gt;.Queries.S50_Scanner_sql".
        /// </summary>
        private static readonly ResourceManager QueryResources = new ResourceManager(Assembly.GetExecutingAssembly().GetName().Name + ".Queries.S50_Scanner_sql", Assembly.GetExecutingAssembly());

        /// <summary>
        /// Returns the query text stored under stringID in the embedded query resource
        /// "&lt;AssemblyName&gt;.Queries.S50_Scanner_sql"; null for an unknown id.
        /// </summary>
        public static string GetQueryStr(string stringID)
        {
            return QueryResources.GetString(stringID, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// The "?" parameter of the queries that leave out rows dated before the export start date
        /// chosen in the wizard (SageMigration.AccountsStartDate).
        /// </summary>
        public static QueryFilter GetFiscalDateFilter()
        {
            return new QueryFilter
            {
                Name = "dtStartDate",
                DataType = DbType.Date,
                Value = SageMigration.AccountsStartDate.Date
            };
        }

        /// <summary>
        /// The Sage 50 company files (*.SAI) in folder and the folders under it; folders that
        /// cannot be read are passed over.
        /// </summary>
        public static IEnumerable<CompanyInfo> GetCompanies(string folder)
        {
            var companies = new List<CompanyInfo>();
            var folders = new Stack<string>();
            folders.Push(folder);
            while (folders.Count > 0)
            {
                string current = folders.Pop();
                try
                {
                    foreach (string file in Directory.GetFiles(current, "*.SAI").Where(f => string.Equals(Path.GetExtension(f), ".SAI", StringComparison.OrdinalIgnoreCase)))
                    {
                        companies.Add(new CompanyInfo(file, Path.GetFileNameWithoutExtension(file), false));
                    }
                    foreach (string subFolder in Directory.GetDirectories(current))
                    {
                        folders.Push(subFolder);
                    }
                }
                catch (Exception e)
                {
                    Status.Debug(StatusArea.DatabaseScan, e.Message);
                }
            }
            return companies.OrderBy(c => c.Name);
        }

        /// <summary>
        /// The ISO code of a currency code as Sage 50 keeps it: upper case, with an empty code or
        /// the old "CAN" standing for the Canadian dollar ("CAD").
        /// </summary>
        public static string CorrectBaseCurrCode(string currCode)
        {
            string code = (currCode ?? string.Empty).Trim().ToUpperInvariant();
            return (code.Length == 0 || code == "CAN") ? "CAD" : code;
        }

        /// <summary>
        /// The id, as text, of the account the company links to a role ("ACCOUNT_RECEIVABLE",
        /// "SALES", ...) in its linked accounts; "0" when nothing is linked, null for an unknown role
        /// or when the linked accounts cannot be read.
        /// </summary>
        public static string GetDefaultAccount(string roleKey)
        {
            Entities.DataRecords.S50LinkedAccount linked = null;
            RecordsScanner.Instance.GetSingleEntity(ref linked);
            if (linked == null)
            {
                return null;
            }
            switch (roleKey)
            {
                case "ACCOUNT_RECEIVABLE": return linked.DefaultAccountReceivable.ToString();
                case "ACCOUNT_PAYABLE": return linked.DefaultAccountPayable.ToString();
                case "RECEIVABLE_DEPOSITS_AND_PREPAID": return linked.DefaultReceivableDepositsAndPrepaid.ToString();
                case "PAYABLE_PREPAYMENT_AND_PREPAID": return linked.DefaultPayablePrepaymentAndPrepaid.ToString();
                case "BANK_CHARGES": return linked.DefaultBankCharges.ToString();
                case "BANK_INTEREST_REV": return linked.DefaultBankIntereset.ToString();
                case "RETAINED_EARNING": return linked.DefaultRetainedEarnings.ToString();
                case "SALES": return linked.DefaultSalesRevenue.ToString();
                case "SALES_DISCOUNT": return linked.DefaultSalesDiscount.ToString();
                case "PURCHASE_DISCOUNT": return linked.DefaultPurchaseDiscount.ToString();
                case "CURRENCY_EXCHANGE": return linked.DefaultCurrencyExchange.ToString();
                case "FREIGHT_REVENUE": return linked.DefaultFreightRevenue.ToString();
                default: return null;
            }
        }

        /// <summary>
        /// The name of the province numbered provNum; null for a number out of range.
        /// </summary>
        public static string GetProvinceName(int provNum)
        {
            return (provNum >= 0 && provNum < ProvinceNames.Length) ? ProvinceNames[provNum] : null;
        }

        /// <summary>
        /// The custom date format for the company's short date format and separator indexes, for
        /// example 0 and 1 give "MM-dd-yyyy". An index out of range gives the culture's short date
        /// pattern.
        /// </summary>
        public static string GetShortDateFormat(int formatIndex, int separatorIndex)
        {
            if (formatIndex < 0 || formatIndex >= ShortDateFormats.Length || separatorIndex < 0 || separatorIndex >= ShortDateSeparators.Length)
            {
                return CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
            }
            // The separator is quoted so that it is written as it is, not as the culture's.
            return string.Format(ShortDateFormats[formatIndex], "'" + ShortDateSeparators[separatorIndex] + "'");
        }

        /// <summary>
        /// The first maxLength characters of text; null stays null.
        /// </summary>
        public static string TruncateString(string text, int maxLength)
        {
            return text.Truncate(maxLength);
        }

        /// <summary>
        /// True for a phone number of digits, spaces, dots, dashes and brackets with at least seven
        /// digits, optionally led by "+" and followed by an extension ("x 123", "ext. 123").
        /// </summary>
        public static bool ValidatePhone(string phone)
        {
            if (string.IsNullOrWhiteSpace(phone))
            {
                return false;
            }
            return Regex.IsMatch(phone, @"^\+?[0-9 ().\-]+(\s*(x|ext\.?)\s*[0-9]+)?$", RegexOptions.IgnoreCase)
                && phone.Count(char.IsDigit) >= 7;
        }

        /// <summary>
        /// The elements of xmlDoc that the XPath expression selects.
        /// </summary>
        public static IEnumerable<XElement> GetXmlNodes(XmlDocument xmlDoc, string xpath)
        {
            if (xmlDoc == null || xmlDoc.DocumentElement == null)
            {
                return Enumerable.Empty<XElement>();
            }
            return XDocument.Parse(xmlDoc.OuterXml).XPathSelectElements(xpath).ToList();
        }
    }
}
