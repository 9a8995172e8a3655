using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a delivery order object.
    /// </summary>
    public class S50DeliveryOrder : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a delivery order record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve delivery order.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the delivery orders read to the fiscal date range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_DELIVERY_ORDERS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Represent a delivery order line item object.
    /// </summary>
    public class S50DeliveryOrderLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets the default query to retrieve a delivery order line item record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve delivery order line item.</returns>
        public override Query GetDefaultQuery()
        {
            // The same fiscal date filter as the headers keeps the delivery order lines in step
            // with them.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_DELIVERY_ORDERS_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
