using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Receipt Payment Type Enum
    /// </summary>
    public enum S50EPaymentType : int
    {
        /// <summary>
        /// Unclassed LUD
        /// </summary>
        UNCLASSED = 0,

        /// <summary>
        /// Invoice payment LUD
        /// </summary>
        INVOICE_PMT = 1,

        /// <summary>
        /// Misc bill payment LUD
        /// </summary>
        MISCBILL_PMT = 2,

        /// <summary>
        /// Credit card payment LUD
        /// </summary>
        CCARD_PMT = 3,

        /// <summary>
        /// Remit payment LUD
        /// </summary>
        REMIT_PMT = 4,

        /// <summary>
        /// Clic revenue payment LUD
        /// </summary>
        CLICREV_PMT = 5,

        /// <summary>
        /// Unknown
        /// </summary>
        UNKNOWN = 100,
    }
}
