/*
 * Implements IValidationIssues as a collection that keeps nothing. Every AddIssue overload and
 * AddShowStoppingIssue discards its input, and the overloads that return a value return a new,
 * empty NullValidationIssue. Counts are always 0, the combined description is empty, and every
 * Allow query returns false. ShowIssues answers Cancel without showing anything.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class NullValidationIssues : IValidationIssues
    {
        /// <summary>
        /// A new empty dictionary is built on each call, so changes a caller makes to it are not
        /// kept.
        /// </summary>
        public Dictionary<int, IValidationIssue> ListOfIssues()
        {
            return new Dictionary<int, IValidationIssue>();
        }

        public void AddIssue(IValidationIssue issue)
        {}

        public IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity, bool allowContinue = true, bool allowAbort = true,
            bool allowCancel = true, bool allowAbortWithPdf = false)
        {
            return new NullValidationIssue();
        }

        public IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity,
            StatusArea area, MessageDetailLevel detailLevel, bool allowContinue = true, bool allowAbort = true, bool allowCancel = true, bool allowAbortWithPdf = false)
        {
            return new NullValidationIssue();
        }

        public void AddIssue(IValidationIssues issues)
        {}

        public IValidationIssue AddShowStoppingIssue(int errorNumber, string description, StatusMessageSeverity severity, bool allowAbort = true, bool allowCancel = true, bool allowAbortWithPdf = false)
        {
            return new NullValidationIssue();
        }

        public void Clear()
        {}

        public int Count()
        {
            return 0;
        }

        public int Count(StatusMessageSeverity severity)
        {
            return 0;
        }

        public string CombinedPrintableDescriptions()
        {
            return string.Empty;
        }

        public bool AllowAbort()
        {
            return false;
        }

        public bool AllowCancel()
        {
            return false;
        }

        public bool AllowContinue()
        {
            return false;
        }

        public bool AllowAbortWithPdf()
        {
            return false;
        }

        /// <summary>
        /// Cancel is returned even though no issues are held.
        /// </summary>
        public ValidationIssueReturnValue ShowIssues()
        {
            return ValidationIssueReturnValue.Cancel;
        }

        public void SendIssuesToStatus()
        {}
    }
}
