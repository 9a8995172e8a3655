/*
 * Outcomes numbered 0 to 3, with Continue as 0 and so the default.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public enum ValidationIssueReturnValue
        {
        Continue,
        Cancel,
        AbortWithPdf,
        AbortAndQuit
        }
    }
