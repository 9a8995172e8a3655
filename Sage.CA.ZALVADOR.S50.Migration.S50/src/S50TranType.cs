using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Transaction Type Enum
    /// </summary>
    public enum S50TranType : int
    {
        /// <summary>
        /// Invoice transaction type (0)
        /// This includes Sales Invoice, Purchase Credit Note, Purchase Invoice and Sales Credit Note
        /// </summary>
        INVOICE = 0,

        /// <summary>
        /// Payment Receipt
        /// </summary>
        PAYMENT_RECEIPT = 1,

        /// <summary>
        /// Remmittance
        /// </summary>
        REMMITTANCE = 2,

        /// <summary>
        /// CLIC Revenue
        /// </summary>
        CLIC_REVENUE = 3,

        /// <summary>
        /// Discount
        /// </summary>
        DISCOUNT = 4,

        /// <summary>
        /// Other payments
        /// </summary>
        OTHER_PAYMENTS = 5,

        /// <summary>
        /// Deposit
        /// </summary>
        DEPOSIT = 6,

        /// <summary>
        /// Default
        /// </summary>
        UNKNOWN = 7
    }
}
