using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a purchase credit note object.
    /// </summary>
    public class S50PurchaseCreditNote : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a purchase credit note record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve purchase credit note.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the purchase credit notes read to the fiscal date
            // range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_CREDITNOTES"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Represent a purchase credit note line item object.
    /// </summary>
    public class S50PurchaseCreditNoteLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets the default query to retrieve a purchase credit note line item record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve purchase creditnote line item.</returns>
        public override Query GetDefaultQuery()
        {
            // The same fiscal date filter as the headers keeps these credit note lines in step
            // with them.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_CREDITNOTES_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
