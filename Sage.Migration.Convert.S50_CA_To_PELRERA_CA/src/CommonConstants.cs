namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    /// <summary>
    /// Fixed codes this converter names itself by.
    /// </summary>
    public static class CommonConstants
    {
        /// <summary>
        /// Short code of the Sage 50 CA to SBC Payroll converter.
        /// </summary>
        public const string SAGE50CA_PAYROLL = "Sage50CA_Payroll";
    }
}
