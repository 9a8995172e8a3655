namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Transaction types of the vendor (payable) ledger, as Sage 50 stores them; the numbers follow
    /// S50EAllocationTransType (5, the challan, is not a vendor transaction the migration reads).
    /// </summary>
    public enum S50VendorTranType : int
    {
        INVOICE = 0,
        PAYMENT_RECEIPT = 1,
        DISCOUNT = 2,
        OTHER_PAYMENTS = 3,
        DEPOSIT = 4,
        REMMITTANCE = 6,
        CLIC_REVENUE = 7
    }
}
