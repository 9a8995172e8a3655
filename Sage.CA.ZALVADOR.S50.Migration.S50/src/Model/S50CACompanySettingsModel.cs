using System;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Model
{
    /// <summary>
    /// Stores the model for the settings page for CA-Sage 50
    /// </summary>
    public class S50CACompanySettingsModel : CompanySettingsModel
    {
        /// <summary>
        /// The first date of a Fiscal year (e.g. 1-Jan-2014)
        /// </summary>
        public DateTime FiscalStartDate { get; set; }

        /// <summary>
        /// The last date of a Fiscal year (e.g. 31-Dec-2014)
        /// </summary>
        public DateTime FiscalEndDate { get; set; }

        /// <summary>
        /// The date associated with the Sage 50 lock box
        /// </summary>
        public DateTime SessionDate { get; set; }

        /// <summary>
        /// Last date for transaction dates within the current federal fiscal year and transaction date can not after today.
        /// </summary>
        public DateTime LastTransDate { get; set; }

        /// <summary>
        /// The first date in the export date range.
        /// </summary>
        public DateTime ExportStartDate { get; set; }

        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string City { get; set; }
        public string Province { get; set; }
        public string PostCode { get; set; }
        public string Phone { get; set; }
    }
}
