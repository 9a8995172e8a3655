/*
 * Collects migration status messages in one process-wide list, de-duplicated, numbered and sorted
 * on request, and remembers the latest text of each severity. The Error, Warn and Info helpers
 * format their text, pass it to AddMessage and then to a log4net logger, which writes only after
 * ClearMessages has read a registry flag of "True". Progress calls go to a replaceable
 * IProgressReporter, skipping repeats of the last description or value. Text for numbered warnings
 * comes from resources picked by the current message style.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using Microsoft.Win32;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;


namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Handles logging status - debugging, messages and progress.
	/// </summary>
	public static class Status
	{
		public static Dictionary<string, TransactionStatusItem> SourceOutstandingTransactions = new Dictionary<string, TransactionStatusItem>();
		public static Dictionary<string, TransactionStatusItem> MiddleGroundOutstandingTransactions = new Dictionary<string, TransactionStatusItem>();
		public static Dictionary<string, TransactionStatusItem> TargetOutstandingTransactions = new Dictionary<string, TransactionStatusItem>();

		/// <summary>
		/// Customer facing error messages & warnings.
		/// </summary>
		private static List<IStatusMessage> _messages = new List<IStatusMessage>();

		/// <summary>
		/// Last customer facing error message.
		/// </summary>
		private static string _lastErrorMessage;

		/// <summary>
		/// Last customer facing warning message.
		/// </summary>
		private static string _lastWarningMessage;

		/// <summary>
		/// Last customer facing info message.
		/// </summary>
		private static string _lastInformationMessage;

		/// <summary>
		/// Last customer facing text message.
		/// </summary>
		private static string _lastTextMessage;

		/// <summary>
		/// Switch to enable or disable logging.
		/// </summary>
		private static bool _loggingEnabled;
		/// <summary>
		/// Built once by the static constructor and shared by every caller for the life of the
		/// process.
		/// </summary>
		public static readonly MigrationReport MigrationReport;

		/// <summary>
		/// Resource manager for debugging error messages.
		/// </summary>
		private static readonly ComponentResourceManager DebugErrorMessageResourceManager = new ComponentResourceManager(typeof(ErrorMessages));
		/// <summary>
		/// Built on the same ErrorMessages resource type as the debug manager, so GetMessageString
		/// reads the same resource set whichever style is chosen.
		/// </summary>
		private static readonly ComponentResourceManager CustomerFacingErrorMessageResourceManager = new ComponentResourceManager(typeof(ErrorMessages));

		/// <summary>
		/// Choice of message style.
		/// </summary>
		private static MessageStyle _messageStyle = MessageStyle.Debug;

		/// <summary>
		/// Reporter that receives progress updates.
		/// </summary>
		private static IProgressReporter _progressReporter = new ProgressReporter();

		/// <summary>
		/// logger for this instance
		/// </summary>
		private static readonly log4net.ILog Log;

		/// <summary>
		/// Last progress description reported.
		/// </summary>
		private static string _desc;

		/// <summary>
		/// Last progress value reported.
		/// </summary>
		private static int _value;

		/// <summary>
		/// Runs once, before the first use of any Status member. It obtains the logger, loads
		/// log4net settings from the application's XML configuration, creates the report and
		/// selects the debug style. Logging still stays off until ClearMessages reads the registry
		/// flag.
		/// </summary>
		static Status()
		{
			Log = log4net.LogManager.GetLogger(typeof (Status));
			log4net.Config.XmlConfigurator.Configure();
			MigrationReport = new MigrationReport();
			SetMessageStyle(MessageStyle.Debug);
		}

        #region Loading Messages

        // Messages getter
        public static List<IStatusMessage> Messages
        {
			// This was added because the Messages object had sometimes set to null when accessed from our dll.
			get { return _messages ?? new List<IStatusMessage>(); }
		}

        public static void SortMessages()
        {
            // Replaces the list with a new sorted copy, so a list obtained earlier from Messages
            // keeps the old order and no longer sees later additions.
            _messages = SortMessages(_messages);
        }

        public static List<IStatusMessage> MessagesByDetailLevel(
            MessageDetailLevel detailLevel, bool includeErrorsAndWarnings = true)
        {
            // Filters on detail level first; with includeErrorsAndWarnings false, only Info and
            // Text entries survive. For example, a Detailed Warn is dropped but a Detailed Info is
            // kept. The result is a new sorted list, not the live one.
            return
                SortMessages(
                    _messages.Where(
                        p =>
                            p.DetailLevel == detailLevel &&
                            (includeErrorsAndWarnings ||
                             p.Severity == StatusMessageSeverity.Info ||
                             p.Severity == StatusMessageSeverity.Text)).ToList());
        }

        private static List<IStatusMessage> SortMessages(List<IStatusMessage> messages)
        {
            // Orders by area, then severity, code, status number and finally text item number. The
            // last key keeps Text entries from AddText, which all share code "" and number 0, in
            // the order they were added.
            return messages
                .OrderBy(p => p.Area)
                .ThenBy(p => p.Severity)
                .ThenBy(p => p.Code)
                .ThenBy(p => p.StatusNumber)
                .ThenBy(p => p.TextItemNumber).ToList();
        }

        // Add/Set methods
        public static void AddMessage(
            StatusArea area,
            StatusMessageSeverity severity,
            string description,
            string code,
			int statusnumber = 0, 
			MessageDetailLevel detailLevel = MessageDetailLevel.Summary)
        {
		    // Text entries get the next sequence number (1, 2, 3 ...) from _nextTextItemNumber;
		    // every other severity gets 0.
		    var m = new StatusMessage
		            {
		                Area = area,
		                Severity = severity,
		                Description = description,
		                Code = code,
		                StatusNumber = statusnumber,
		                TextItemNumber = severity == StatusMessageSeverity.Text
		                                     ? ++_nextTextItemNumber
		                                     : 0,
		                DetailLevel = detailLevel
		            };
		    AddMessage(m);
		}

	    /// <summary>
	    /// Starts at 0 and is pre-incremented, so the first Text entry gets 1. ClearMessages does
	    /// not reset it, so numbering continues across clears.
	    /// </summary>
	    private static int _nextTextItemNumber;

	    public static void AddMessage(IStatusMessage newitem)
        {
            // An exact repeat returns here before the list or any last-message field is touched.
            if (ItemAlreadyExists(newitem))
            {
                return;
            }

             Messages.Add(newitem);

            // Only the field matching the new entry's severity is updated; a severity outside
            // these four cases is stored but changes none of them.
            switch (newitem.Severity)
            {
                case StatusMessageSeverity.Error:
                    _lastErrorMessage = newitem.Description;
                    return;
                case StatusMessageSeverity.Warn:
                    _lastWarningMessage = newitem.Description;
                    return;
                case StatusMessageSeverity.Info:
                    _lastInformationMessage = newitem.Description;
                    return;
                case StatusMessageSeverity.Text:
                    _lastTextMessage = newitem.Description;
                    return;
            }
        }

        public static List<IStatusMessage> GetSnapshot()
        {
           // Shallow copy: adding to or removing from the returned list leaves the stored messages
           // alone, though the message objects themselves are shared.
           return new List<IStatusMessage>(_messages);
        }

        public static void ClearMessages()
        {
            // Clears stored entries only; the last-message fields and the text counter keep their
            // values.
            Messages.Clear();

            // Registry.GetValue returns the default "False" when the value is missing and null
            // when the key is missing; on null the previous setting stays. Only the exact string
            // "True" turns logging on.
            var o = Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Sage\Migration", "AllowSystemEventLogging", "False");

            if (o != null)
            {
                _loggingEnabled = (o.ToString() == "True");
            }
        }

        public static IStatusMessage[] GetMessageArray()
        {
            return Messages.ToArray();
        }

        public static IEnumerable<IStatusMessage> GetErrorArray()
        {
			// These getters filter the live list and materialise the result, so later additions do
			// not appear in an array already returned.
			return (from IStatusMessage message in Messages where message.Severity == StatusMessageSeverity.Error select message).ToArray();
		}

        public static IEnumerable<IStatusMessage> GetWarningArray()
        {
			return (from IStatusMessage message in Messages where message.Severity == StatusMessageSeverity.Warn select message).ToArray();
		}

        public static IEnumerable<IStatusMessage> GetTextTextArray()
        {
			return (from IStatusMessage message in Messages where message.Severity == StatusMessageSeverity.Text select message).ToArray();
		}

		public static IStatusMessage[] GetInfoArray()
        {
			return (from IStatusMessage message in Messages where message.Severity == StatusMessageSeverity.Info select message).ToArray();
		}

		private static bool ContainsMessagesWithSeverity(SeveritySelection severity)
        {
			// The cast compares numeric values, so it depends on each SeveritySelection member
			// other than Any matching the number of the same-named StatusMessageSeverity member.
			// Any only checks that the list is non-empty.
			return severity == SeveritySelection.Any 
				? Count > 0 
				: _messages.Any(item => (int)item.Severity == (int)severity);

		}

		public static bool AreaHasItems(StatusArea area)
        {
			return _messages.Any(item => item.Area == area);
		}

		public static bool AreaHasItemsOfStatusNumber(StatusArea area, int statusnumber)
		{
			return _messages.Any(item => item.Area == area && item.StatusNumber == statusnumber);
		}


        /// <summary>
        /// Remove all messages for the specified area.
        /// </summary>
        public static bool ClearAreaItems(StatusArea area)
        {
			// query since it's simple
        	_messages.RemoveAll(message => message.Area == area);
			// Reports true whether or not anything was removed.
			return true;
		}

		/// <summary>
		/// Remove an item with the specified StatusNumber.
		/// </summary>
        public static bool ClearItem(int statusnumber)
        {
			// query since it's simple
			_messages.RemoveAll(message => message.StatusNumber == statusnumber);
			// Removes matches in every area; a number of 0 also removes every entry added without
			// a number, including all AddText entries.
			return true;
		}

		public static bool HasErrors { get { return ContainsMessagesWithSeverity(SeveritySelection.Error); } }

		public static bool HasWarnings { get { return ContainsMessagesWithSeverity(SeveritySelection.Warn); } }

		public static bool HasInformation { get { return ContainsMessagesWithSeverity(SeveritySelection.Info); } }

		public static bool HasText { get { return ContainsMessagesWithSeverity(SeveritySelection.Text); } }

		public static bool HasMessages { get { return Count > 0; } }

		public static string LastErrorMessage()
        {
            // Returns "" rather than null when nothing of this severity has been added yet.
            return !string.IsNullOrEmpty(_lastErrorMessage) ? _lastErrorMessage : "";
		}

        public static string LastWarningMessage()
        {
            return !string.IsNullOrEmpty(_lastWarningMessage) ? _lastWarningMessage : "";
		}

        public static string LastInformationMessage()
        {
            return !string.IsNullOrEmpty(_lastInformationMessage) ? _lastInformationMessage : "";
		}

        public static string LastTextMessage()
        {
            return !string.IsNullOrEmpty(_lastTextMessage) ? _lastTextMessage : "";
        }

        #endregion

        #region Progress Reporting

        #region Public Interface

        /// <summary>
        /// Expose the progress reporter concrete implementation to the outside world
        /// </summary>
        public static IProgressReporter ProgressReporter
        {
            get { return _progressReporter; }
            // May be set to null, in which case StepUpdate and every Update overload return
            // without reporting.
            set { _progressReporter = value; }
        }

        /// <summary>
        /// update the status form
        /// </summary>
        public static void StepUpdate(string message, string code = "")
        {
            // Moves one step past the reporter's completed count: with 4 steps completed, value 5
            // is reported with the message.
            if (_progressReporter != null) Update(_progressReporter.StepsCompleted() + 1, message, code);
        }

        /// <summary>
        /// update the status form
        /// </summary>
        public static void Update(string message, string code = "")
        {
            if (_progressReporter == null) return;

            // With a code, only its first character is shown: "Importing" with code "AC001"
            // becomes "Importing (Codes starting with A...)". The text then passes through
            // StripCurleyBraces before comparison.
            var stripedmessage = string.IsNullOrEmpty(code) ? message.StripCurleyBraces() : string.Format("{0} (Codes starting with {1}...)", message, code.Substring(0, 1)).StripCurleyBraces();
            // A description identical to the last one reported is dropped, so repeated calls
            // inside a loop reach the reporter once.
            if (_desc == stripedmessage) return;
            _desc = stripedmessage;

            _progressReporter.ReportProgress(_desc);
        }

        /// <summary>
        /// update the status form
        /// </summary>
        public static void Update(int value)
        {
            if (_progressReporter == null) return;
            // The same skip applies to the numeric value; _value starts at 0, so a first Update(0)
            // is not reported.
            if (_value == value) return;
            _value = value;

            _progressReporter.ReportProgress(value);
        }

        /// <summary>
        /// update the status form
        /// </summary>
        public static void Update(int value, string message, string code = "")
        {
            if (_progressReporter == null) return;


            // Builds the description exactly as Update(string) does.
            var stripedmessage = string.IsNullOrEmpty(code) ? message.StripCurleyBraces() : string.Format("{0} (Codes starting with {1}...)", message, code.Substring(0, 1)).StripCurleyBraces();

            // An unchanged description falls back to the value-only path, which itself skips an
            // unchanged value.
            if (_desc == stripedmessage)
            {
                Update(value);
                return;
            }

            _desc = stripedmessage;

            // Reports both together but leaves _value as it was, so the next Update(int) compares
            // against the last value sent through Update(int).
            _progressReporter.ReportProgress(value, _desc);
        }
#endregion
        #endregion

        #region Private Methods

        private static bool ItemAlreadyExists(IStatusMessage newmessage)
        {
            if (newmessage.Severity == StatusMessageSeverity.Text)
            {
                return false;   //Text messages do not have to be unique.
            }

            // Other entries count as duplicates only when area, code, description, severity and
            // status number all match; a different number alone makes an entry new.
            return (_messages.
                Where(item => item.Area == newmessage.Area).
                    Where(item => item.Code == newmessage.Code).
                        Where(item => item.Description == newmessage.Description).
                            Where(item => item.Severity == newmessage.Severity).
                                Any(item => item.StatusNumber == newmessage.StatusNumber));
        }

        private static string AddCodeToMsg(StatusArea area, string message, int number, string code)
        {
            var s = string.IsNullOrEmpty(code) ?
                message :
                string.Format(CultureInfo.InvariantCulture, "{0} code {1}: {2}", area.GetName<StatusArea>(), code, message);

            return number != 0 ? string.Format(CultureInfo.InvariantCulture, "{0} - {1}", number, s) : s;
        }
        #endregion
        #region Add Messages

        public static void AddText(StatusArea area, string message)
        {
            AddMessage(area, StatusMessageSeverity.Text, message, "");
        }

        public static void Error(StatusArea area, string errorMessage, Exception ex, int errorNumber, string code = "")
        {
            // Only reorders the arguments into the overload below.
            Error(area, errorMessage, errorNumber, code, ex);
        }

        public static void Error(StatusArea area, string errorMessage, int errorNumber = 0, string code = "", Exception ex = null)
        {
            if (ex != null)
            {
                // With a number, the text becomes "number - message exception": 12, "Load failed:"
                // and "Timeout" give "12 - Load failed: Timeout". Without a number, the prefix is
                // left out.
                var msgTemp = errorNumber == 0
                    ? string.Format(CultureInfo.InvariantCulture, "{0} {1}", errorMessage, ex.Message)
                    : string.Format(CultureInfo.InvariantCulture, "{0} - {1} {2}", errorNumber, errorMessage, ex.Message);

                AddMessage(area, StatusMessageSeverity.Error, msgTemp, code, errorNumber);
                LogError(msgTemp, ex);
            }
            else
            {
                // Passing the int before the string selects the private overload below rather than
                // this one.
                Error(area, errorNumber, errorMessage, code);
            }
        }

        private static void Error(StatusArea area, int errorNumber, string errorMessage, string code = "")
        {
            var msgTemp = errorNumber == 0
                ? string.Format(CultureInfo.InvariantCulture, "{0}", errorMessage)
                : string.Format(CultureInfo.InvariantCulture, "{0} - {1}", errorNumber, errorMessage);

            AddMessage(area, StatusMessageSeverity.Error, msgTemp, code, errorNumber);
            LogError(msgTemp);
        }

        public static void WarnOfError(StatusArea area, string warnMessage, Exception ex, int warnNumber, string code = "", bool useExMsg = true)
        {
            // ex must not be null: its Message is read further down whether or not useExMsg is
            // set.
            var sWarnNum = warnNumber == 0
                ? warnMessage
                : string.Format(CultureInfo.InvariantCulture, "{0} - {1}", warnNumber, warnMessage);

            if (useExMsg)
            {
                // The exception text is appended directly, with no separator.
                sWarnNum += ex.Message;
            }

            var areaName = area.GetName<StatusArea>();
            if (areaName != null)
            {
                // The code is worked in only when the area has a name. The resource format
                // receives the text, the area name with trailing 's' characters removed (for
                // example "Customers" becomes "Customer") and the code.
                sWarnNum = string.IsNullOrEmpty(code)
                    ? sWarnNum
                    : string.Format(CultureInfo.InvariantCulture, ResourceUtil.GetString("ErrorReport_WarnOfError"), sWarnNum, areaName.TrimEnd('s'), code);
            }

            // An exception with exactly this message is still logged below but is not added to the
            // stored messages.
            if (ex.Message != @"External component has thrown an exception.")
            {
                AddMessage(area, StatusMessageSeverity.Warn, sWarnNum, code, warnNumber);
            }
            LogWarn(sWarnNum, ex);
        }

        public static void Warn(StatusArea area, string warningMessage, int warnNumber = 0, string code = "", MessageDetailLevel detailLevel = MessageDetailLevel.Summary)
        {
            // Numbering follows Error: 7 and "Bad VAT code" give "7 - Bad VAT code", while 0
            // leaves the text alone.
            var s = warnNumber == 0
          ? warningMessage
          : string.Format(CultureInfo.InvariantCulture, "{0} - {1}", warnNumber, warningMessage);

            AddMessage(area, StatusMessageSeverity.Warn, s, code, warnNumber, detailLevel);
        	LogWarn(s);
        }

        /// <summary>
        /// A warning about a record the migration added to the upgraded company that the source
        /// did not have.
        /// </summary>
        public static void WarnIfUpgrading(StatusArea area, string warningMessage)
        {
            // Delegates with the defaults: number 0, no code and Summary detail.
            Warn(area, warningMessage);
        }

        public static void Debug(object sender, string msg)
        {
            // Debug output goes only to the log; nothing is added to the message list.
            var s = string.Format(CultureInfo.InvariantCulture, "{0}: {1}", sender, msg);
            LogDebug(s);
        }

        public static void Debug(object sender, Exception ex)
        {
            var msg = string.Format(CultureInfo.InvariantCulture, "{0}: {1}", sender, ex.Message);
            LogDebug(msg);
        }

        #region Enhanced Warnings

        /// <summary>
        /// Warn us of changes to nominal types e.g. GIFT AID to AA_COST.
        /// </summary>
        /// <param name="originalValue">value passed in</param>
        /// <param name="newValue">value computed by Sage</param>
        /// <param name="originalType">Optional: description of the original value - Default is an empty string</param>
        public static void WarnOfNominalMappingChange(string originalValue, string newValue, string originalType = "")
        {
            // When ApplicationConfig.SkipCodeChangeWarnings returns true, the method returns
            // before any comparison is made.
            if (ApplicationConfig.SkipCodeChangeWarnings()) return;

            // The comparison uses the value after FixDBLibDiacritics, and that adjusted value is
            // also what appears in the message and as its code.
            originalValue = originalValue.FixDBLibDiacritics();
            if (originalValue != newValue)
            {
                string ss;
                if (string.IsNullOrEmpty(originalType))
                {
                    ss = string.Format(CultureInfo.InvariantCulture, GetMessageString(9011), originalValue, newValue);
                    // Recorded as Info rather than a warning, numbered 9011, so the stored text
                    // reads "9011 - ..." with the original value as its code.
                    Info(StatusArea.COA, ss, 9011, originalValue, MessageDetailLevel.Detailed);
                }
                else
                {
                    ss = string.Format(CultureInfo.InvariantCulture, GetMessageString(9012), originalValue, originalType, newValue);
                    Info(StatusArea.COA, ss, 9012, originalValue, MessageDetailLevel.Detailed);
                }
            }
        }

        /// <summary>
        /// Warn us of code changes.
        /// </summary>
        /// <param name="originalCode">code appearing in the Import*s.csv output file</param>
        /// <param name="sageCode">actual code allocated by the Sage data conversion library</param>
        public static void WarnOfCodeChange(StatusArea area, string originalCode, string sageCode)
        {
            if (ApplicationConfig.SkipCodeChangeWarnings()) return;

            originalCode = originalCode.FixDBLibDiacritics();
            if (originalCode != sageCode)
            {
                // The code field holds the original code, so a repeat of the same change in the
                // same area produces identical text and is stored once.
                Warn(area, String.Format(CultureInfo.InvariantCulture, GetMessageString(9006), area.GetName<StatusArea>(), SageMigration.DestinationProductName, originalCode, sageCode), 9006, originalCode, MessageDetailLevel.Detailed);
            }
        }

        /// <summary>
        /// Warn us of code creation when it is null or empty in the migrated data.
        /// </summary>
        /// <param name="fieldName">field name that has been null or empty</param>
        /// <param name="originalCode">code appearing in the Import*s.csv output file - this should always be empty </param>
        /// <param name="sageCode">actual code allocated by the Sage data conversion library</param>
        public static void WarnOfCodeCreation(StatusArea area, string fieldName, string originalCode, string sageCode)
        {
            if (ApplicationConfig.SkipCodeChangeWarnings()) return;

            originalCode = originalCode.FixDBLibDiacritics();
            if (originalCode != sageCode)
            {
                Warn(area, String.Format(CultureInfo.InvariantCulture, GetMessageString(9010), area.GetName<StatusArea>(), fieldName, originalCode, sageCode), 9010, originalCode, MessageDetailLevel.Detailed);
            }
        }

        /// <summary>
        /// Warn of truncation of a field.
        /// </summary>
        public static void WarnOfTruncation(StatusArea area, string importtype, string code, string fieldname, string originalfieldvalue, int numchars)
        {
            if (ApplicationConfig.SkipCodeChangeWarnings()) return;

            if (string.IsNullOrEmpty(originalfieldvalue)) return;
            // Only values longer than the limit warn: with numchars 8, a 10-character value warns
            // while an 8-character one returns here.
            if (originalfieldvalue.Length <= numchars) return;

            var s = string.Format(CultureInfo.InvariantCulture, ResourceUtil.GetString("ErrorReport_WarnOfTruncation"), importtype, code, fieldname, originalfieldvalue, SageMigration.DestinationProductName, numchars);
            Warn(area, s, 9001, code, MessageDetailLevel.Detailed);
        }

        /// <summary>
        /// Warn of omission of a field because it is too long.
        /// </summary>
        public static void WarnOfOmission(StatusArea area, string importtype, string code, string fieldname, string originalfieldvalue, int numchars)
        {
            // Unlike WarnOfTruncation, there is no configuration or length check here, so every
            // call adds a warning.
            var s = string.Format(CultureInfo.InvariantCulture, ResourceUtil.GetString("ErrorReport_WarnOfOmission"), importtype, code, fieldname, originalfieldvalue, SageMigration.DestinationProductName, numchars);
            Warn(area, s, 9002, code, MessageDetailLevel.Detailed);
        }

        public static void WarnOfInvalidDate(StatusArea area, string importtype, string code, string fieldname, int originalfieldvalue)
        {
            var s = string.Format(CultureInfo.InvariantCulture, ResourceUtil.GetString("ErrorReport_WarnOfInvalidDate"), importtype, code, fieldname, originalfieldvalue);
            Warn(area, s, 9008, code, MessageDetailLevel.Detailed);
        }

        public static void WarnOfInvalidCsvData(CsvImportArea importArea, int lineNumber, string fieldName, Exception ex)
        {
            var csvArea = importArea.ToString();
            // The code is empty, so the line number inside the text is what keeps warnings for
            // different lines apart during de-duplication.
            var s = string.Format(GetMessageString(9016), csvArea, lineNumber, fieldName, ex.Message);
            Warn(StatusArea.CsvImport, s, 9016, "", MessageDetailLevel.Detailed);
        }

        #region Security
        
        public static void WarnOfSecurityException(string category, string entityId)
        {
            Warn(StatusArea.Security, String.Format(GetMessageString(9017), category, entityId), 9017, entityId);
        }

        public static void WarnOfSecurityException(string category, string entityId, string fieldName)
        {
            // A blank field name falls back to the 9017 message, which has no field.
            if (String.IsNullOrWhiteSpace(fieldName))
            {
                WarnOfSecurityException(category, entityId);
                return;
            }

            Warn(StatusArea.Security, String.Format(GetMessageString(9018), category, entityId, fieldName), 9018, entityId);
        }

        #endregion Security

        #endregion

        #region Counts for Error/Warnings as Info messages

        public static void CountOfIssues(string issueType, int countOfIssues)
        {
            var s = string.Format(ResourceUtil.GetString("InfoReport_ErrorCount"), issueType, countOfIssues);
            // Number 0 leaves the count text without a numeric prefix.
            Info(StatusArea.ErrorAndWarningCount, s, 0, "");
        }

        #endregion

        /// <summary>
        /// Informational messages.
        /// </summary>
        /// <param name="area">StatusArea - where did the information originate?</param>
        /// <param name="infoMessage">text of the information message.</param>
        /// <param name="infoNumber">## at start of info message.</param>
        /// <param name="code">used to cross-reference messages to the data on the old system.</param>
        public static void Info(StatusArea area, string infoMessage, int infoNumber = 0, string code = "", MessageDetailLevel detailLevel = MessageDetailLevel.Summary)
        {
            var s = infoNumber == 0
                ? infoMessage
                : string.Format(CultureInfo.InvariantCulture, "{0} - {1}", infoNumber, infoMessage);

            AddMessage(area, StatusMessageSeverity.Info, s, code, infoNumber, detailLevel);
            // Info entries are logged as well as stored, unlike entries from AddText.
            LogInfo(s);
        }

        #endregion Add Messages

        #region counting

        public static int Count
        {
            get { return Messages.Count; }
        }

        #endregion

        #region logging
        private static void LogWarn(object msg, Exception ex = null)
        {
            // Nothing is logged until ClearMessages has found the registry flag set to "True".
            if (!_loggingEnabled)
            {
                return;
            }
            // EventID is stored per thread in log4net's ThreadContext and stays set after the
            // call, so entries this thread writes carry the last value set until it changes.
            log4net.ThreadContext.Properties["EventID"] = (int)eStatusEventID.Warn;

            if (ex == null)
            {
                Log.Warn(msg);
            }
            else
            {
                Log.Warn(msg, ex);
            }
        }

        private static void LogError(object msg, Exception ex = null)
        {
            if (!_loggingEnabled)
            {
                return;
            }
			log4net.ThreadContext.Properties["EventID"] = (int)eStatusEventID.Error;

            if (ex == null)
            {
                Log.Error(msg);
            }
            else
            {
                Log.Error(msg, ex);
            }
        }

        private static void LogDebug(object msg)
        {
            if (!_loggingEnabled)
            {
                return;
            }
			log4net.ThreadContext.Properties["EventID"] = (int)eStatusEventID.Debug;
            Log.Debug(msg);
        }

        private static void LogInfo(object msg)
        {
            if (!_loggingEnabled)
            {
                return;
            }
			log4net.ThreadContext.Properties["EventID"] = (int)eStatusEventID.Info;
            Log.Info(msg);
        }
        #endregion
        #region Message Style
		/// <summary>
		/// Set the message style.
		/// </summary>
		public static void SetMessageStyle(MessageStyle messageStyle)
		{
			// Affects only messages formatted after the call; stored texts are not rebuilt.
			_messageStyle = messageStyle;
		}

		/// <summary>
		/// Get message text from the appropriate resources according to the message style.
		/// </summary>
		public static string GetMessageString(int errorNumber)
		{
			string s;
			switch (_messageStyle)
			{
				case MessageStyle.Debug:
					s = DebugErrorMessageResourceManager.GetString(
						string.Format("ErrorMessage{0:0000}", errorNumber));
					break;
				case MessageStyle.CustomerFacing:
					s = CustomerFacingErrorMessageResourceManager.GetString(
						string.Format("ErrorMessage{0:0000}", errorNumber));
					break;
				// Any other style falls back to the debug resources.
				default:
					s = DebugErrorMessageResourceManager.GetString(
						string.Format("ErrorMessage{0:0000}", errorNumber));
					break;
			}
			// ResourceManager.GetString returns null when the key is absent.
			return s;
		}
		#endregion
    }
}
