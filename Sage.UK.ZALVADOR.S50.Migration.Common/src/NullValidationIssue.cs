/*
 * Implements IValidationIssue as an inert issue. Every constructor ignores its arguments, so all
 * properties start at their defaults and act as plain storage. The two printable descriptions
 * always read as an empty string, even after a value has been assigned to PrintableDescription.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class NullValidationIssue : IValidationIssue
    {
        private string _value;
        public NullValidationIssue(IStatusMessage statusMessage)
        {}

        public NullValidationIssue(IStatusMessage statusMessage, int errorNumber, bool allowToAbort = true, bool allowToCancel = true, bool allowToContinue = true)
        {}

        public NullValidationIssue()
        {}
        
        public NullValidationIssue(int errorNumber, StatusMessageSeverity severity, string description, bool allowToAbort = true, bool allowToCancel = true, bool allowToContinue = true)
        {}

        public int IssueNumber { get; set; }

        public int ErrorNumber { get; set; }

        public IStatusMessage Issue { get; set; }

        public bool AllowToAbort { get; set; }

        public bool AllowToCancel { get; set; }

        public bool AllowToContinue { get; set; }

        public bool AllowAbortWithPdf { get; set; }

        public string PrintableDescription { get { return string.Empty; } set { _value = value; } }

        public string PrintableDescriptionWithoutErrorNumber { get { return string.Empty; } }
    }
}
