/*
 * Specializes S50InvoiceLineItem for purchase invoices. It gives BuyingSellingRelationship the
 * dBuyRel column and returns the purchase line-item SQL, narrowed by Utility's fiscal date filter.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50PurchaseInvoiceLineItem : S50InvoiceLineItem
    {
        /// <summary>
        /// This auto-property override exists so that the column name can be attached to the base
        /// property here.
        /// </summary>
        [Field("dBuyRel")]
        public override decimal BuyingSellingRelationship { get; set; }

        public override Query GetDefaultQuery()
        {
            return 
                new Query
                {
                    SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_INVOICE_LINEITEMS"),
                    Filter = new List<QueryFilter> 
                    {
                        Utility.GetFiscalDateFilter()
                    }
                };
        }
    }
}
