/*
 * Customer and supplier account statuses share the same numeric codes, and each member has a
 * Description attribute holding its display text.
 */
using System.ComponentModel;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Sage50Enumerations
{
    public enum CustomerAccountStatus
    {
        [Description("Open")]
        Open = 0,

        /// <summary>
        /// The codes are not contiguous: 1, 3 and 4 have no named member, so casting those numbers
        /// gives an unnamed enum value.
        /// </summary>
        [Description("Closed")]
        Closed = 2,

        [Description("Exceeded Credit Limit")]
        ExceededCreditLimit = 5
    }


    public enum SupplierAccountStatus
    {
        [Description("Open")]
        Open = 0,

        [Description("Closed")]
        Closed = 2,

        [Description("Exceeded Credit Limit")]
        ExceededCreditLimit = 5
    }
}
