namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Codes as used in Sage that describe a VAT code
    /// </summary>
    public enum Sage50TaxCodes
    {
        /// <summary>
        /// Values are explicit and not contiguous; only these codes are named.
        /// </summary>
        EcGoodsSales = 4,
        EcZeroGoodsPurchase = 7,
        EcStdGoodsPurchase = 8,
        NonVatableTaxCode = 9,
        EcZeroGoodsPurchaseNonResalse = 17,
        EcStdGoodsPurchaseNonResalse = 18,
        ReverseChargeStd = 20,
        EcServicesSales = 22,
        EcZeroServicesPurchase = 23,
        EcStdServicesPurchase = 24,
        FlatRateUK = 25,
        /// <summary>
        /// Codes 20 and 31 pair with DefReverseChargeVATRateStd and Low.
        /// </summary>
        ReverseChargeReduced = 31
    }
}
