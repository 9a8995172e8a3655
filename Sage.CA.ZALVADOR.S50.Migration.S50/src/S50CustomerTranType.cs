namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Transaction types of the customer (receivable) ledger, as Sage 50 stores them.
    /// </summary>
    public enum S50CustomerTranType : int
    {
        INVOICE = 0,
        PAYMENT_RECEIPT = 1,
        DISCOUNT = 2,
        OTHER_PAYMENTS = 3,
        DEPOSIT = 4
    }
}
