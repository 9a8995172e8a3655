namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Invoice Payment Method
    /// </summary>
    public enum S50PaymentMethod : int
    {
        /// <summary>
        /// Cheque payment method
        /// </summary>
        CHEQUE = 0,

        /// <summary>
        /// Cash payment method
        /// </summary>
        CASH = 1,

        /// <summary>
        /// Credit Card payment method
        /// </summary>
        CREDITCARD = 2,

        /// <summary>
        /// Direct Deposit payment method
        /// </summary>
        DIRECTDEPOSIT = 3,

        /// <summary>
        /// Online Payment
        /// </summary>
        ONLINEPAYMENT = 4,

        /// <summary>
        /// Pay Later
        /// </summary>
        PAY_LATER = 5,
    }
}
