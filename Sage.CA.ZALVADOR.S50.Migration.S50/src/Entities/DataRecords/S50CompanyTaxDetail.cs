namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a company tax detail object.
    /// </summary>
    public class S50CompanyTaxDetail : IRecord
    {
        /// <summary>
        /// Gets or sets the tax code Id that this rate applies.
        /// </summary>
        [Field("lTaxId")]
        public int TaxCodeId { get; set; }

        /// <summary>
        /// Gets or sets the tax authority Id for this rate.
        /// </summary>
        [Field("lTaxAuth")]
        public int TaxAuthId { get; set; }

        /// <summary>
        /// Gets or sets the revision that this tax rate becomes valid.
        /// </summary>
        [Field("lFirstRev")]
        public int FirstRev { get; set; }

        /// <summary>
        /// Gets or sets the revision that this rate is no longer valid.
        /// </summary>
        [Field("lLastRev")]
        public int LastRev { get; set; }

        /// <summary>
        /// Gets or sets the rate with respect to the tax authority.
        /// </summary>
        [Field("dPct")]
        public decimal TaxRate { get; set; }

        /// <summary>
        /// Gets or sets whether this tax rate is included in the item price.
        /// </summary>
        [Field("bInPrice")]
        public bool IncludedInPrice { get; set; }

        /// <summary>
        /// Gets or sets whether this rate is refundable - Used for Input cases. 
        /// </summary>
        [Field("bRefundbl")]
        public bool Refundable { get; set; }

        /// <summary>
        /// Gets or sets the status of the tax rate.
        /// </summary>
        [Field("nStatus")]
        public int Status { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a tax code record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve company tax details.</returns>
        public Query GetDefaultQuery()
        {
            // Details link to a tax code through TaxCodeId and are valid for the revisions from
            // FirstRev to LastRev, so one code can have several detail rows.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMPANY_TAX_DETAILS") };
        }
    }
}
