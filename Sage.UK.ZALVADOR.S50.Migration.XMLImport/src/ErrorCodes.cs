namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Numbers of the status messages the importers report; the text is ErrorMessage{0:0000} in
    /// the common error message resources.
    /// </summary>
    public static class ErrorCodes
    {
        /// <summary>A product could not be imported.</summary>
        public const int PRO_ENTITY_IMPORT_S50_ENTITY_FAILED = 2000;
        /// <summary>A supplier could not be imported (the supplier series).</summary>
        public const int SUP_ENTITY_IMPORT_S50_ENTITY_FAILED = 7000;
        /// <summary>A supplier delivery address could not be imported (next to the suppliers).</summary>
        public const int SAD_ENTITY_IMPORT_FAILED = 7500;
        /// <summary>A transaction could not be imported.</summary>
        public const int INV_ENTITY_IMPORT_FAILED = 8000;
        /// <summary>A transaction was not posted: reference, details and the engine's last error.</summary>
        public const int INV_ENTITY_PULL_FAILED = 8800;
        /// <summary>The e-submission settings could not be imported.</summary>
        public const int ESS_ENTITY_IMPORT_FAILED = 9500;
    }
}
