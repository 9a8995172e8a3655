using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{    
    /// <summary>
    /// Represents the Sage50 Sales Receipt
    /// </summary>
    /// <remarks>
    /// Please refer to <see cref="Sage.CA.ZALVADOR.S50.Migration.S50.S50ReceiptPaymentBase"/> for abstract class.
    /// </remarks>
    public class S50SalesReceipt : S50ReceiptPaymentBase
    {
        public override Query GetDefaultQuery()
        {
            // Fields are shared with purchase payments and only the query key differs. Rows
            // outside the fiscal date filter are not read.
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_RECEIPTS"),
                Filter = new List<QueryFilter> { Utility.GetFiscalDateFilter() },
            };
        }
    }
}
