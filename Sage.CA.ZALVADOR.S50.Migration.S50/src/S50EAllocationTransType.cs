using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Receipt Payment Allocation Type Enum
    /// </summary>
    public enum S50EAllocationTransType : int
    {
        /// <summary>
        /// Invoice allocation type
        /// </summary>
        VYD_INVOICE = 0,

        /// <summary>
        /// Payment allocation type
        /// </summary>
        VYD_PAYMENT = 1,

        /// <summary>
        /// Discount allocation type
        /// </summary>
        VYD_DISCOUNT = 2,

        /// <summary>
        /// Misc bill allocation type.
        /// </summary>
        VYD_MISCBILL = 3,

        /// <summary>
        /// Deposit allocation type
        /// </summary>
        VYD_DEPOSIT = 4,

        /// <summary>
        /// Challan allocation type
        /// </summary>
        VYD_CHALLAN = 5,

        /// <summary>
        /// Remit allocation type
        /// </summary>
        VYD_REMIT = 6,

        /// <summary>
        /// CLic revenue allocation type
        /// </summary>
        VYD_CLICREV = 7,

        /// <summary>
        /// Unknown
        /// </summary>
        UNKNOWN = 8,
    }
}
