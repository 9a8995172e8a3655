using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a purchase invoice object.
    /// </summary>
    public class S50PurchaseInvoice : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a purchase invoice record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve purchase invoice.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the purchase invoices read to the fiscal date range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_INVOICE"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
