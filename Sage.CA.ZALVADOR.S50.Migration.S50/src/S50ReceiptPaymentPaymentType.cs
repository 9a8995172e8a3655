using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Receipt Payment Payment Types Enum
    /// </summary>
    public enum S50ReceiptPaymentPaymentType : int
    {
        /// <summary>
        /// Cash payment method
        /// </summary>
        CASH = 0,

        /// <summary>
        /// Cheque payment method
        /// </summary>
        CHEQUE = 1,

        /// <summary>
        /// Credit Card payment method
        /// </summary>
        CREDITCARD = 2,

        /// <summary>
        /// Direct Deposit payment method
        /// </summary>
        DIRECTDEPOSIT = 10000,

        /// <summary>
        /// Online Payment
        /// </summary>
        ONLINEPAYMENT = 10001
    }
}
