using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a company date object.
    /// </summary>
    public class S50CompanyDate : IRecord
    {
        /// <summary>
        /// Gets or sets the fiscal start date, which is the start date for the company year.
        /// </summary>
        [Field("dtSDate")]
        public DateTime? FiscalStartDate { get; set; }

        /// <summary>
        /// Gets or sets the fiscal end date, which is the end date for the company year.
        /// </summary>
        [Field("dtFDate")]
        public DateTime? FiscalEndDate { get; set; }

        /// <summary>
        /// Gets or sets the fiscal start date for last year.
        /// </summary>
        [Field("dtSDateLY")]
        public DateTime? FiscalStartDateLY { get; set; }

        /// <summary>
        /// Gets or sets the fiscal end date for last year.
        /// </summary>
        [Field("dtFDateLY")]
        public DateTime? FiscalEndDateLY { get; set; }

        /// <summary>
        /// Gets or sets the list of company history dates
        /// </summary>
        public List<S50CompanyHistDate> S50CompanyHistDates { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a company date record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve company date.</returns>
        public Query GetDefaultQuery()
        {
            // The history dates list is not filled by this query; it is a plain property with no
            // Field attribute.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMPANY_DATE") };
        }
    }
}
