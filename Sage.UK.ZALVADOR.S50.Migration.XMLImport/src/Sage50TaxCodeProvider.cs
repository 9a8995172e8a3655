/*
 * Supplies the fixed list of UK tax codes offered for mapping, built once in the constructor with
 * a CREATENEW entry first. Each entry is keyed by the code number as text and tagged with a
 * RateType and with a Rate percentage as text, such as "20.0" or "5.0". GetEntity, ListOfKeys and
 * Count all read that single list.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    internal class Sage50TaxCodeProvider : IEntityProvider
    {
        /// <summary>
        /// Holds 14 entries; the keys 3, 6, 10 to 19 and 21 have no entry.
        /// </summary>
        readonly List<IIndexItem> _taxCodes;

        public Sage50TaxCodeProvider()
        {
            // RateType tags can repeat: EGZ belongs to both 4 and 7, and ESZ to both 22 and 23. A
            // RateType alone therefore does not identify a code; the key does.
            _taxCodes = new List<IIndexItem>
            {
                CreateTaxItem("CREATENEW", "Create New Tax Item",                            "", "0.0"),
                CreateTaxItem("0",         "T0  - Zero Rated Transactions",                  "Z", "0.0"),
                CreateTaxItem("1",         "T1  - Standard Transactions",                    "S","20.0"),
                CreateTaxItem("2",         "T2  - Exempt transactions",                      "E", "0.0"),
                CreateTaxItem("4",         "T4  - Sale of goods to VAT registered customers in EC",         "EGZ", "0.0"),
                CreateTaxItem("5",         "T5  - Lower Rate transactions",                  "R", "5.0"),
                CreateTaxItem("7",         "T7  - Zero rated purchases of goods from suppliers in EC.",      "EGZ", "0.0"),
                CreateTaxItem("8",         "T8  - Standard rated purchases of goods from suppliers in EC",   "EGS", "0.0"),
                CreateTaxItem("9",         "T9  - No VAT",                                   "O", "0.0"),
                CreateTaxItem("20",        "T20  - Reverse Charges",                         "RCS", "0.0"),
                CreateTaxItem("22",        "T22  - Sales of services to VAT registered customers in EC",    "ESZ", "0.0"),
                CreateTaxItem("23",        "T23  - Zero rated or exempt purchases of services from suppliers in EC", "ESZ", "0.0"),
                CreateTaxItem("24",        "T24  - Standard rated purchases of services from suppliers in EC.","ESS", "0.0"),
                CreateTaxItem("25",        "T25  - Flat Rate Capital Asset",                 "F", "20.0"),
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
            // Matches the key exactly. An id that is not listed, such as "3", passes null as the
            // item to DataRecord.
            return new DataRecord(id, _taxCodes.FirstOrDefault(e => e.Key == id));
        }

        /// <summary>
        /// List of ids available
        /// </summary>
        /// <returns>enumerable list of ids</returns>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _taxCodes;
        }

        /// <summary>
        /// Count of entities available
        /// </summary>
        public int Count => _taxCodes.Count;

        /// <summary>
        /// rateTag is kept as text, so "20.0" is never parsed or rounded here.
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
