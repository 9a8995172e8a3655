/*
 * The vendor form of S50Contact. It adds a last purchase date, a tax id, and adjusted and cleared
 * payment totals for the current and last year. It reports VENDOR as its contact type and builds
 * its query from the vendors SQL key with fiscal date filters, as S50Customer does.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50Vendor : S50Contact
    {
        [Field("dtLastPur")]
        public Nullable<DateTime> LastPurchaseDate { get; set; }

        [Field("sTaxId")]
        public string TaxID { get; set; }

        /// <summary>
        /// These payment totals are double, unlike the decimal balances inherited from S50Contact.
        /// </summary>
        [Field("dCCYrAdjPy")]
        public double CurrYrPayment { get; set; }

        [Field("dCCYrClrPy")]
        public double CurrYrClearedPayment { get; set; }

        [Field("dLCYrAdjPy")]
        public double LastYrPayment { get; set; }

        [Field("dLCYrClrPy")]
        public double LastYrClearedPayment { get; set; }

        public override string GetContactType()
        {
            return "VENDOR";
        }

        // As we going to get duplicate transactions and pre-balances from the
        // account based voucher transations. We need to eliminate all transactions before
        // the fiscal period.

        public override Query GetDefaultQuery()
        {
            var qryFilter = Utility.GetFiscalDateFilter();

            // As in S50Customer, the list holds qryFilter and a second GetFiscalDateFilter result
            // alongside the vendors SQL.
            var vendorQuery = new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_VENDORS"),
                Filter = new List<QueryFilter>() 
                {
                    Utility.GetFiscalDateFilter(),
                    qryFilter
                }
            };

            return vendorQuery;
        }

    }
}
