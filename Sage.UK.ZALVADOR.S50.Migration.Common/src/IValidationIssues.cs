/*
 * Collection contract for validation issues keyed by int, with ways to add issues, count them,
 * combine their descriptions, query the Allow flags, show the issues and get a
 * ValidationIssueReturnValue back, and send them to status.
 */
using System;
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IValidationIssues
        {
        Dictionary<int, IValidationIssue> ListOfIssues();
        /// <summary>
        /// Continue, abort and cancel default to allowed and the PDF abort option to off, so a bare
        /// call gives an issue that permits every choice except abort-with-PDF.
        /// </summary>
        IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity, Boolean allowContinue = true, Boolean allowAbort = true, Boolean allowCancel = true, Boolean showAbortWithPdf = false);
        IValidationIssue AddIssue(int errorNumber, string description, StatusMessageSeverity severity, StatusArea area, MessageDetailLevel detailLevel, Boolean allowContinue = true, Boolean allowAbort = true, Boolean allowCancel = true, Boolean allowAbortWithPdf = false);
        void AddIssue(IValidationIssues issues);
        /// <summary>
        /// Unlike AddIssue, this method has no allowContinue parameter.
        /// </summary>
        IValidationIssue AddShowStoppingIssue(int errorNumber, string description, StatusMessageSeverity severity, Boolean allowAbort = true, Boolean allowCancel = true, Boolean showAbortWithPdf = false);
        void Clear();
        int Count();
        /// <summary>
        /// This Count overload is limited to one StatusMessageSeverity.
        /// </summary>
        int Count(StatusMessageSeverity severity);
        String CombinedPrintableDescriptions();
        Boolean AllowAbort();
        Boolean AllowCancel();
        Boolean AllowContinue();
        Boolean AllowAbortWithPdf();
        ValidationIssueReturnValue ShowIssues();
        void SendIssuesToStatus();
        }
}
