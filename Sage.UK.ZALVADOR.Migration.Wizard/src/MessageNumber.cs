namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// Message numbers the wizard passes to Status.GetMessageString, which reads
    /// "ErrorMessage{0:0000}" from the error message table.
    /// </summary>
    public enum MessageNumber
    {
        UnhandledException = 9999
    }
}
