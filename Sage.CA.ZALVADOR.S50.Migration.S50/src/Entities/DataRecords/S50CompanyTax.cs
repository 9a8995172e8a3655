using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a company tax object.
    /// </summary>
    public class S50CompanyTax : IRecord
    {
        /// <summary>
        /// Gets or sets the id of the tax code.
        /// </summary>
        [Field("lId")]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the Code of the tax code.
        /// </summary>
        [Field("sCode")]
        public string TaxCode { get; set; }

        /// <summary>
        /// Gets or sets the tax code's description.
        /// </summary>
        [Field("sDesc")]
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the revision that this tax code first exists.
        /// </summary>
        [Field("lFirstRev")]
        public int FirstRev { get; set; }

        /// <summary>
        /// Gets or sets the revision that this tax code is no longer valid.
        /// </summary>
        [Field("lLastRev")]
        public int LastRev { get; set; }

        /// <summary>
        /// Gets or sets the list of tax code details
        /// </summary>
        public List<S50CompanyTaxDetail> TaxDetails { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a tax code record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve company taxes.</returns>
        public Query GetDefaultQuery()
        {
            // Tax details are not loaded by this query; TaxDetails has no Field attribute and must
            // be filled separately.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMPANY_TAXES") };
        }
    }
}
