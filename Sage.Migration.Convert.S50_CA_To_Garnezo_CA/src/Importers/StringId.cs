namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    /// <summary>
    /// Keys of the string table that the importers pass to ResourceUtil.GetString.
    /// </summary>
    public static class StringId
    {
        public const string Message_NewAdjustmentInvoiceCreated = "Message_NewAdjustmentInvoiceCreated";
    }
}
