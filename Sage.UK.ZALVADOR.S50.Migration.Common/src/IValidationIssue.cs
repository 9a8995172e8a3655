/*
 * One validation issue: numbers, the wrapped IStatusMessage, permission flags for abort, cancel,
 * continue and abort-with-PDF, and printable descriptions.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IValidationIssue
        {
        int IssueNumber { get; set; }
        int ErrorNumber { get; set; }
        IStatusMessage Issue { get; set; }
        Boolean AllowToAbort { get; set; }
        Boolean AllowToCancel { get; set; }
        Boolean AllowToContinue { get; set; }
        Boolean AllowAbortWithPdf { get; set; }
        String PrintableDescription { get; set; }
        /// <summary>
        /// Get-only, unlike the settable PrintableDescription.
        /// </summary>
        String PrintableDescriptionWithoutErrorNumber { get; }
        }
}
