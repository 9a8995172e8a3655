namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// Severity of output item
    /// </summary>
    public enum CompletionScreenItemSeverity
    {
        /// <summary>
        /// Warning is listed first, so it is the default value.
        /// </summary>
        Warning,
        Info,
        Error,
        Success,
        OptionalCompletion,
        Notification,
        Critical = Error
    }
}
