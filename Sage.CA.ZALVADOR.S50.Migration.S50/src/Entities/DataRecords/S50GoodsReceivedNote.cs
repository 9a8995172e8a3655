using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a goods received note object.
    /// </summary>
    public class S50GoodsReceivedNote : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a goods received note record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve goods received note.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the goods received notes read to the fiscal date
            // range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_GOODS_RECEIVED_NOTES"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Represent a goods received note line item object.
    /// </summary>
    public class S50GoodsReceivedNoteLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets the default query to retrieve a goods received note line item record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve goods received note line item.</returns>
        public override Query GetDefaultQuery()
        {
            // The same fiscal date filter as the headers keeps these lines in step with the goods
            // received notes read.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_GOODS_RECEIVED_NOTES_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
