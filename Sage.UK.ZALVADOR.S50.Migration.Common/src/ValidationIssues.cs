using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common {

    /// <summary>
    /// Maintains a list of Validation issues that can be added to, cleared, counted and shown in a modal window.
    /// </summary>
    public class ValidationIssues : IValidationIssues {

        /// <summary>
        /// Numbers start at 1 and only go up; Clear empties the list but does not reset them, so
        /// numbers stay unique for the life of this object.
        /// </summary>
        private int NextIssueNumber { get; set; }

        private readonly Dictionary<int, IValidationIssue> _listOfIssues = new Dictionary<int, IValidationIssue>();

        public ValidationIssues() {
            NextIssueNumber = 1;
        }

        /// <summary>
        /// Returns the list of issues
        /// </summary>
        /// <returns></returns>
        public Dictionary<int, IValidationIssue> ListOfIssues() {
            // Returns the live dictionary, not a copy, so callers that change it bypass the
            // duplicate check and numbering done by AddIssue.
            return _listOfIssues;
        }

        /// <summary>
        /// Add a validation error to the list
        /// </summary>
        /// <param name="issue"></param>
        public void AddIssue(IValidationIssue issue) {
            // A duplicate is the same error number with the same description; the same number with
            // a different description is still added.
            if (IssueExists(issue)) {
                // Don't add a duplicate 
                return;
            }

            // Add the issue number and increment the number
            issue.IssueNumber = NextIssueNumber++;

            // Add to the list of issues
            _listOfIssues.Add(issue.IssueNumber, issue);
        }

        /// <summary>
        /// Add a validation error to the list
        /// </summary>
        /// <param name="errorNumber"></param>
        /// <param name="description"></param>
        /// <param name="severity"></param>
        /// <param name="allowContinue"></param>
        /// <param name="allowAbort"></param>
        /// <param name="allowCancel"></param>
        /// <param name="allowAbortWithPdf"></param>
        /// <returns></returns>
        public IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity, bool allowContinue = true, bool allowAbort = true, bool allowCancel = true, bool allowAbortWithPdf = false) {
            return AddIssue(errorNumber, description, severity, StatusArea.General, MessageDetailLevel.Summary, allowContinue, allowAbort, allowCancel, allowAbortWithPdf);
        }

       /// <summary>
        /// Add a validation error to the list, with a specified area and detail level
        /// </summary>
        /// <param name="errorNumber"></param>
        /// <param name="description"></param>
        /// <param name="severity"></param>
        /// <param name="area"></param>
        /// <param name="detailLevel"></param>
        /// <param name="allowContinue"></param>
        /// <param name="allowAbort"></param>
        /// <param name="allowCancel"></param>
        /// <param name="allowAbortWithPdf"></param>
        /// <returns></returns>
        public IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity, StatusArea area, MessageDetailLevel detailLevel, bool allowContinue = true, bool allowAbort = true, bool allowCancel = true, bool allowAbortWithPdf = false) {
            // The braces below are an ordinary block, not an object initializer; the trailing
            // semicolon is an empty statement.
            var validationIssue = new ValidationIssue();
            {
                validationIssue.ErrorNumber = errorNumber;
                validationIssue.Issue.Description = description;
                validationIssue.Issue.Area = area;
                validationIssue.Issue.DetailLevel = detailLevel;
                validationIssue.Issue.Severity = severity;
                validationIssue.AllowToAbort = allowAbort;
                validationIssue.AllowToCancel = allowCancel;
                validationIssue.AllowToContinue = allowContinue;
                validationIssue.AllowAbortWithPdf = allowAbortWithPdf;
            };
            // The new issue is returned even when it was a duplicate and was not stored; its
            // IssueNumber then stays unset.
            AddIssue(validationIssue);
            return validationIssue;
        }

        /// <summary>
        /// Add a collection of validation errors to the list
        /// </summary>
        /// <param name="issues"></param>
        public void AddIssue(IValidationIssues issues) {
            if (issues == null) {
                // No issues to add in this case
                return;
            }

            // Each issue gets a fresh number from this collection, so its numbers from the source
            // collection are not kept.
            foreach (var issue in issues.ListOfIssues().Values) {
                AddIssue(issue);
            }
        }

        public IValidationIssue AddShowStoppingIssue(int errorNumber, string description, StatusMessageSeverity severity, bool allowAbort = true, bool allowCancel =true, bool allowAbortWithPdf = false) {
            // Only continuing is forced off; whether abort, cancel and abort with PDF are offered
            // is still up to the caller.
            return AddIssue(errorNumber, description, severity, false, allowAbort, allowCancel, allowAbortWithPdf);
        }

        /// <summary>
        /// Check the list to see if the error number already exists in the list
        /// </summary>
        /// <param name="issue"></param>
        /// <returns></returns>
        private bool IssueExists(IValidationIssue issue) {
            // Description is compared with ordinal, case-sensitive string equality, so text
            // differing only by case or spacing counts as a new issue.
            return _listOfIssues.Values.Where(item => item.ErrorNumber == issue.ErrorNumber).Any(item => item.Issue.Description == issue.Issue.Description);
        }

        /// <summary>
        /// Clears all validation errors
        /// </summary>
        public void Clear() {
            _listOfIssues.Clear();
        }
        
        /// <summary>
        /// Returns the number of validation errors
        /// </summary>
        /// <returns></returns>
        public int Count() {
            return _listOfIssues.Count;
        }

        /// <summary>
        /// Returns the number of issues with the specified Status Message Severity 
        /// </summary>
        /// <param name="severity"></param>
        /// <returns></returns>
        public int Count(StatusMessageSeverity severity) {
            return _listOfIssues.Values.Count(issue => issue.Issue.Severity == severity);
        }

        /// <summary>
        /// Returns the printable error messages in a string, grouped by issue type
        /// </summary>
        /// <returns></returns>
        public string CombinedPrintableDescriptions() {
            var combinedMessage = new StringBuilder();
            // The order of these three calls sets the output order: errors first, then warnings,
            // then info. Severities other than these three are never printed.
            AppendErrorMessages(ref combinedMessage);
            AppendWarningMessages(ref combinedMessage);
            AppendInfoMessages(ref combinedMessage);
            return combinedMessage.ToString();
        }

        /// <summary>
        /// Appends the errors to the string
        /// </summary>
        /// <param name="combinedMessage"></param>
        private void AppendErrorMessages(ref StringBuilder combinedMessage) {
            AppendMessagesBySeverity(ref combinedMessage, StatusMessageSeverity.Error);
        }

        /// <summary>
        /// Appends the warning messages to the string
        /// </summary>
        /// <param name="combinedMessage"></param>
        private void AppendWarningMessages(ref StringBuilder combinedMessage) {
            AppendMessagesBySeverity(ref combinedMessage, StatusMessageSeverity.Warn);
        }

        /// <summary>
        /// Appends the info messages to the string
        /// </summary>
        /// <param name="combinedMessage"></param>
        private void AppendInfoMessages(ref StringBuilder combinedMessage) {
            AppendMessagesBySeverity(ref combinedMessage, StatusMessageSeverity.Info);
        }

        /// <summary>
        /// Appends all messages that match a given severity to the message
        /// </summary>
        /// <param name="combinedMessage"></param>
        /// <param name="severity"></param>
        private void AppendMessagesBySeverity(ref StringBuilder combinedMessage, StatusMessageSeverity severity) {
            // Every entry is followed by the delimiter, including the last, so non-empty text
            // always ends with a separator line.
            var delimiter = Environment.NewLine + Environment.NewLine + "--------------------------------" + Environment.NewLine + Environment.NewLine;
            var filteredList = _listOfIssues.Values.Where(issue => issue.Issue.Severity == severity);
            foreach (var item in filteredList) {
                combinedMessage.Append(item.PrintableDescription);
                combinedMessage.Append(delimiter);
            }
        }

        public bool AllowAbort() {
            // With no issues, All returns true, so an empty list allows abort, cancel and
            // continue.
            return _listOfIssues.Values.All(issue => issue.AllowToAbort);
        }

        public bool AllowCancel() {
            return _listOfIssues.Values.All(issue => issue.AllowToCancel);
        }

        public bool AllowContinue() {
            return _listOfIssues.Values.All(issue => issue.AllowToContinue);
        }     
        
        public bool AllowAbortWithPdf() {
            // Unlike the three checks above, this needs only one issue to allow it, so an empty
            // list returns false.
            return _listOfIssues.Values.Any(issue => issue.AllowAbortWithPdf);
        }               

        /// <summary>
        /// Shows the issues in a dialog
        /// </summary>
        /// <returns> Returns true if the user has clicked the Continue button, otherwise return false</returns>
        public ValidationIssueReturnValue ShowIssues() {
            // With nothing to report, no dialog is shown and the caller proceeds as if the user
            // chose Continue.
            if (!_listOfIssues.Any()) {
                return ValidationIssueReturnValue.Continue ;
            }

            var caption = ResourceUtil.GetString("#ValidationIssues_FormCaption#");
            var message = ResourceUtil.GetString("#ValidationIssues_Message#");
            var messageContinued = ResourceUtil.GetString("#ValidationIssues_MessageContinued#");

            ValidationIssueReturnValue result;

            // Disposing the form right after the modal call frees its window handle; the result is
            // taken before disposal.
            using (var frm = new frmValidationIssues()) {
                result = frm.ShowForm(this, caption, message, messageContinued);
            }
            return result;
        }

        public void SendIssuesToStatus() {
            foreach (var issue in _listOfIssues.Values) {
                Status.AddMessage(issue.Issue);
            }
        }
    }
}
