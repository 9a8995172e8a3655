/*
 * The sales counterpart of S50PurchaseInvoiceLineItem. It maps dBuyRel to
 * BuyingSellingRelationship in the same way, but its query comes from the sales line-item SQL key,
 * still with the fiscal date filter.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50SalesInvoiceLineItem : S50InvoiceLineItem
    {
        [Field("dBuyRel")]
        public override decimal BuyingSellingRelationship { get; set; }

        public override Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_INVOICE_LINEITEMS"),
                Filter = new List<QueryFilter> 
                {
                    Utility.GetFiscalDateFilter()
                }
            };
        }
    }
}
