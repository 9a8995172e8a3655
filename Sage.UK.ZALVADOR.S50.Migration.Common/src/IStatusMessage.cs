/*
 * Status message contract with a severity, area and detail level, a number, code and description,
 * a Flagged marker, a text item number, and a SeverityMessage method that returns a string.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IStatusMessage
        {
        StatusMessageSeverity Severity { get; set; }
        int StatusNumber { get; set; }
        string Code { get; set; }
        string Description { get; set; }
        string SeverityMessage();
        bool Flagged { get; set; }
        int TextItemNumber { get; set; }
        StatusArea Area { get; set; }
        MessageDetailLevel DetailLevel { get; set; }
        }
}
