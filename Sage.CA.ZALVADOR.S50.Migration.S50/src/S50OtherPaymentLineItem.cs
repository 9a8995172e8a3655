/*
 * Line item of an other payment that reuses the invoice line item shape, with its own item query
 * filtered by fiscal date.
 */
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Line Items for Other Payment
    /// </summary>
    public class S50OtherPaymentLineItem : Entities.S50InvoiceLineItem
    {
        /// <summary>
        /// Binds lITRecId to the lId column for this line type.
        /// </summary>
        [Field("lId")]
        public override int lITRecId
        {
            get;set;
        }

        public override decimal BuyingSellingRelationship
        {
            get;set;
        }

        public override Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_OTHER_PAYMENT_ITEMS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() },
            };
        }
    }
}
