using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a company hist date object.
    /// </summary>
    public class S50CompanyHistDate : IRecord
    {
        /// <summary>
        /// Gets or sets the fiscal start date.
        /// </summary>
        [Field("dtSDate")]
        public DateTime? FiscalStartDate { get; set; }

        /// <summary>
        /// Gets or sets the fiscal end date.
        /// </summary>
        [Field("dtFDate")]
        public DateTime? FiscalEndDate { get; set; }

        /// <summary>
        /// Gets or sets the history set.
        /// </summary>
        [Field("nHistSet")]
        public int HistSet { get; set; }

        /// <summary>
        /// Gets or sets the fiscal years description.
        /// </summary>
        [Field("sYearDesc")]
        public string YearDesc { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a company hist date record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve company hist date.</returns>
        public Query GetDefaultQuery()
        {
            // Each history row carries its own fiscal range and history set number, so several
            // rows can come back for one company.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMPANY_HIST_DATES") };
        }
    }
}
