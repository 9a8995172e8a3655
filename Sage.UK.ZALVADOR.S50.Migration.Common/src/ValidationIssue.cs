/*
 * Holds one validation problem and renders it as printable text. The problem is a status message
 * plus an error number and the choices offered to the user: abort, cancel or continue.
 * Constructors either wrap a given message, or create a new StatusMessage and fill in its severity
 * and description. The optional flags default to true, but the single-message and parameterless
 * constructors leave every flag false and ErrorNumber at 0.
 */
#region

using System;
using System.Text;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ValidationIssue : IValidationIssue
    {
        public int IssueNumber { get; set; }
        public int ErrorNumber { get; set; }

        public IStatusMessage Issue { get; set; }
        public bool AllowToAbort { get; set; }
        public bool AllowToCancel { get; set; }
        public bool AllowToContinue { get; set; }
        public bool AllowAbortWithPdf { get; set; }

        public string PrintableDescription
        {
            get { return IssueAsPrintableText(true); }
            // The setter stores a replacement description; the getter still rebuilds the full text
            // and uses this replacement in place of Issue.Description whenever it is non-empty.
            set { _printableDescription = value; }
        }

        public string PrintableDescriptionWithoutErrorNumber
        {
            get { return IssueAsPrintableText(false); }
        }


        private string _printableDescription = string.Empty;

        public ValidationIssue(IStatusMessage statusMessage)
        {
            Issue = statusMessage;
        }

        public ValidationIssue(IStatusMessage statusMessage, int errorNumber,
            bool allowToAbort = true, bool allowToCancel = true, bool allowToContinue = true)
        {
            Issue = statusMessage;
            AssignProperties(errorNumber, allowToAbort, allowToCancel, allowToContinue);
        }

        public ValidationIssue()
        {
            Issue = new StatusMessage();
        }

        public ValidationIssue(int errorNumber, StatusMessageSeverity severity,
            string description, bool allowToAbort = true, bool allowToCancel = true, bool allowToContinue = true)
        {
            Issue = new StatusMessage();
            AssignPropertiesAndMessage(errorNumber, severity, description, allowToAbort, allowToCancel, allowToContinue);
        }

        private void AssignPropertiesAndMessage(int errorNumber, StatusMessageSeverity severity,
            string description, bool allowToAbort = true, bool allowToCancel = true, bool allowToContinue = true)
        {
            Issue.Severity = severity;
            Issue.Description = description;
            AssignProperties(errorNumber, allowToAbort, allowToCancel, allowToContinue);
        }

        private void AssignProperties(int errorNumber, bool allowToAbort = true, bool allowToCancel = true,
            bool allowToContinue = true)
        {
            ErrorNumber = errorNumber;
            AllowToAbort = allowToAbort;
            AllowToCancel = allowToCancel;
            AllowToContinue = allowToContinue;
        }

        /// <summary>
        /// With error number 12 the result is the severity message, then ":  12", two line breaks
        /// and the description. With ErrorNumber 0 or below, only one line break follows the
        /// severity message. With includeErrorNumber false, only the description is returned.
        /// </summary>
        private string IssueAsPrintableText(bool includeErrorNumber)
        {
            StringBuilder returnText = new StringBuilder();
            if (includeErrorNumber)
            {
                returnText.Append(Issue.SeverityMessage());
                if (ErrorNumber > 0)
                {
                    returnText.Append(string.Format(":  {0}", ErrorNumber));
                    returnText.Append(Environment.NewLine);
                }
                returnText.Append(Environment.NewLine);
            }
            returnText.Append(_printableDescription.Length > 0
                ? _printableDescription
                : Issue.Description);
            return returnText.ToString();
        }
    }
}
