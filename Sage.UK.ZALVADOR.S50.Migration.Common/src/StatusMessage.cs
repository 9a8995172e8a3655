using System.ComponentModel;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Status Message object that represents a message in the Status Manager.
    /// </summary>
    public class StatusMessage : IStatusMessage
    {
        #region Variables
        private string _description = string.Empty;

        #endregion

        #region Properties

        ///<summary>
        /// The severity of the status
        ///</summary>
        public StatusMessageSeverity Severity { get; set; }

        ///<summary>
        /// The number associated with the Status Message Number
        ///</summary>
        public int StatusNumber { get; set; }

        ///<summary>
        /// The description of the status message
        ///</summary>
        public string Description
        {
            get { return _description; }
            // A null value would throw here, because the extension method is called on the value
            // passed in.
            set { _description = value.ReplaceString(); }
        }

        ///<summary>
        /// A Technical code to help with supportability of Migration
        ///</summary>
        public string Code { get; set; }

        /// <summary>
        /// Visually flag a status message.
        /// </summary>
        public bool Flagged { get; set; }

        ///<summary>
        /// The vb6 message box text item number to use if title should differ from severity.
        ///</summary>
        public int TextItemNumber { get; set; }

        ///<summary>
        /// The area of the mapping process that the status message pertains to.
        ///</summary>
        public StatusArea Area { get; set; }

        ///<summary>
        /// Specify which UI event messages should be displayed the message gets displayed.
        ///</summary>
        public MessageDetailLevel DetailLevel { get; set; }

        #endregion

        #region Functions

        /// <summary>
        /// Returns a resource token for the severity, or an empty string for any other value.
        /// </summary>
        public string SeverityMessage()
        {
            string returnString = string.Empty;
            switch (Severity)
            {
                case StatusMessageSeverity.Info:
                    returnString = "#StatusMessageSeverity_Info#";
                    break;
                case StatusMessageSeverity.Warn:
                    returnString = "#StatusMessageSeverity_Warn#";
                    break;
                case StatusMessageSeverity.Error:
                    returnString = "#StatusMessageSeverity_Error#";
                    break;
                case StatusMessageSeverity.Text:
                    returnString = "#StatusMessageSeverity_Text#";
                    break;
                default:
                    break;
            }
            return returnString;
        }
        #endregion
    }
}
