/*
 * Supplies the fixed list of Irish tax codes offered for mapping, built once in the constructor.
 * Each entry is keyed by the tax code number as text, with a CREATENEW entry first, and carries a
 * RateType tag and a Rate tag holding the percentage as text, such as "23.0" or "13.5". GetEntity
 * finds an entry by key, ListOfKeys returns the list in the order written, and Count reports its
 * 24 entries.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    internal class Sage50IrishTaxCodeProvider : IEntityProvider
    {
        /// <summary>
        /// Keys are not consecutive: 7, 15, 17, 18 and 22 to 26 have no entry, so GetEntity finds
        /// nothing for them.
        /// </summary>
        readonly List<IIndexItem> _taxCodes;

        public Sage50IrishTaxCodeProvider()
        {
            // The CREATENEW entry has an empty RateType and rate 0.0 and comes before the numbered
            // codes. RateType values can repeat, for example NZP on both 19 and 21, which does not
            // affect lookups because they go by key.
            _taxCodes = new List<IIndexItem>
            {
                CreateTaxItem("CREATENEW", "Create New Tax Item",             "",    "0.0"),
                CreateTaxItem("0",         "T0  - Zero Rated Transactions for Resale",             "Z",    "0.0"),
                CreateTaxItem("1",         "T1  - Standard Transactions for Resale",               "S",   "23.0"),
                CreateTaxItem("2",         "T2  - Exempt Transactions for Resale",                 "E",    "0.0"),
                CreateTaxItem("3",         "T3  - Reduced Rate Transactions for Resale",           "R",   "13.5"),
                CreateTaxItem("4",         "T4  - Sale of goods to VAT registered customers in EC","EGZ",  "0.0"),
                CreateTaxItem("5",         "T5  - Exempt imports from inside EC",                  "EE",   "0.0"),
                CreateTaxItem("6",         "T6  - Exempt imports from outside EC",                 "NE",   "0.0"),
                CreateTaxItem("8",         "T8  - Standard Rated Purchases of goods from suppliers in EC",  "EGS",  "23.0"),
                CreateTaxItem("9",         "T9  - No VAT",                                         "O",    "0.0"),
                CreateTaxItem("10",        "T10 - Zero Rated Transactions for Non-Resale",         "ZNR",  "0.0"),
                CreateTaxItem("11",        "T11 - Standard Transactions for Non-Resale",           "SNR", "23.0"),
                CreateTaxItem("12",        "T12 - Exempt Purchases for Non-Resale",                "ENR",  "0.0"),
                CreateTaxItem("13",        "T13 - Reduced Rate Transactions for Non-Resale",       "RNR", "13.5"),
                CreateTaxItem("14",        "T14 - Zero Rated Exports to outside EC",               "NZS",  "0.0"),
                CreateTaxItem("16",        "T16 - Exempt Imports from outside EC",                 "NEP",  "0.0"),
                CreateTaxItem("19",        "T19 - Zero Rated Purchases of goods from outside EC",  "NZP",  "0.0"),
                CreateTaxItem("20",        "T20 - Reverse Charges (Standard Rate)", "RCS",          "0.0"),
                CreateTaxItem("21",        "T21 - Zero Rated Purchases from outside EC", "NZP",     "0.0"),
                CreateTaxItem("27",        "T27 - 9% Reduced Rate Transactions for Resale", "RR",   "9.0"),
                CreateTaxItem("28",        "T28 - 9% Reduced Rate Purchases for Non-Resale" , "RNRR","9.0"),
                CreateTaxItem("29",        "T29 - Reduced Rate service Purchases inside EC for Resale", "ERPR" ,"0.0"),
                CreateTaxItem("30",        "T30 - Reduced Rate service Purchases inside EC for Non-Resale", "ERPNR","0.0"),
                CreateTaxItem("31",        "T31 - Reverse Charges (Reduced Rate)",  "RCR",         "0.0"),
            };
        }


        public string EntityName => "Tax Rate";

        /// <summary>
        /// Get an entity given its id
        /// </summary>
        /// <param name="id">the id</param>
        /// <returns>the entity</returns>
        public IDataEntity GetEntity(string id)
        {
            // Key comparison is exact and case-sensitive, so "createnew" does not match the
            // CREATENEW entry. An unknown key passes null as the item to DataRecord.
            return new DataRecord(id, _taxCodes.FirstOrDefault(e => e.Key == id));
        }

        /// <summary>
        /// List of ids available
        /// </summary>
        /// <returns>enumerable list of ids</returns>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            // Returns the live list rather than a copy, so the CREATENEW entry is always first.
            return _taxCodes;
        }

        /// <summary>
        /// Count of entities available
        /// </summary>
        public int Count => _taxCodes.Count;

        /// <summary>
        /// Both tags keep the text exactly as passed; for example, rate "13.5" uses a full stop as
        /// the decimal point and is not parsed here.
        /// </summary>
        private IIndexItem CreateTaxItem(string key, string description, string rateTypeTag, string rateTag)
        {
            var result = new IndexItem(key, description);
            result.AddTag("RateType", rateTypeTag);
            result.AddTag("Rate", rateTag);
            return result;
        }
    }
}
