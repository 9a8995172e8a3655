using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a sales invoice object.
    /// </summary>
    public class S50SalesInvoice : S50InvoiceBase
    {
        /// <summary>
        /// Gets the default query to retrieve a sales invoice record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve sales invoice.</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the sales invoices read to the fiscal date range.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_INVOICE"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
    
    /// <summary>
    /// Represent a sales invoice line item object.
    /// </summary>
    public class S50SalesInvoiceLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// Gets or sets the buying selling relationship.
        /// </summary>
        [Field("dSellRel")]
        public override decimal BuyingSellingRelationship { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a sales invoice line item record.
        /// </summary>
        /// <returns>Query object with can be used to retrieve sales invoice line item.</returns>
        public override Query GetDefaultQuery()
        {
            // The same fiscal date filter as the headers keeps these lines in step with the
            // invoices read.
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_INVOICE_LINEITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
