namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Allows for selection of message types based on severity
    /// </summary>
    public enum SeveritySelection
    {
        Info,
        Warn,
        Error,
        Text,
        /// <summary>
        /// Any matches every severity; the first four follow StatusMessageSeverity in order.
        /// </summary>
        Any
    }
}
