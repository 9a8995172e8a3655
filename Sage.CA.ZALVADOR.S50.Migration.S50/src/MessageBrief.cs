namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Numbers of the status messages (Status.GetMessageString) this plug-in reports under its own
    /// names.
    /// </summary>
    public static class MessageBrief
    {
        /// <summary>
        /// An export stopped by an exception; formatted with the exporter, as the exporters' own
        /// message 1300.
        /// </summary>
        public const int ExportException = 1300;
    }
}
