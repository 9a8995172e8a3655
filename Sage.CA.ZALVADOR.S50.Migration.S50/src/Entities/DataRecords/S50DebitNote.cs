using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
#region Sales

    /// <summary>
    /// Represent a sales debit note object.
    /// </summary>
    public class S50SalesDebitNote : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a sales debit note record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve sales debit note.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the debit notes read to the company's fiscal date
            // range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_DEBITNOTES"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Represent a sales debit note line item object.
    /// </summary>
    public class S50SalesDebitNoteLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets the default query to retrieve a sales debit note line item record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve sales debit note line item.</returns>
        public override Query GetDefaultQuery()
        {
            // The line items use the same fiscal date filter as their headers, so the lines read
            // match the headers read.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_DEBITNOTES_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

#endregion

#region Purchase

    /// <summary>
    /// Represent a purchase debit note object.
    /// </summary>
    public class S50PurchaseDebitNote : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a purchase debit note record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve purchase debit note.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the purchase debit notes read to the company's fiscal
            // date range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_DEBITNOTES"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Represent a purchase debit note line item object.
    /// </summary>
    public class S50PurchaseDebitNoteLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets the default query to retrieve a purchase debit note line item record.
        /// </summary>
        /// <returns>
        /// Query object with can be used to retrieve purchase debit note line item.
        /// </returns>
        public override Query GetDefaultQuery()
        {
            // The lines use the same fiscal date filter as the purchase debit note headers, so
            // lines and headers stay in step.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_DEBITNOTES_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }

#endregion
}
