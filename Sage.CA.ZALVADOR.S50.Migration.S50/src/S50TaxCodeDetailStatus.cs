namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Tax Code Detail Status Types Enum
    /// </summary>
    public enum S50TaxCodeDetailStatus : int
    {
        /// <summary>
        /// Taxable 
        /// </summary>
        TAXABLE = 0,

        /// <summary>
        /// Non Taxable
        /// </summary>
        NON_TAXABLE = 1,

        /// <summary>
        /// Exempt
        /// </summary>
        EXEMPT = 2
    }
}
