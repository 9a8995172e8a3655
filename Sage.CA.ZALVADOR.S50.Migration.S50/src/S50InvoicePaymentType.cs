using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Invoice Payment Types Enum
    /// </summary>
    public enum S50InvoicePaymentType : int
    {
        /// <summary>
        /// Pay Later
        /// </summary>
        PAY_LATER = 0,

        /// <summary>
        /// Cash
        /// </summary>
        CASH = 1,

        /// <summary>
        /// Cheque
        /// </summary>
        CHEQUE = 2,

        /// <summary>
        /// Credit Card
        /// </summary>
        CREDITCARD = 3,

        /// <summary>
        /// Direct Deposit
        /// </summary>
        DIRECTDEPOSIT = 10000,

        /// <summary>
        /// Online Payment
        /// </summary>
        ONLINEPAYMENT = 10001
    }
}
