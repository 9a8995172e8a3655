using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Thrown for problems with data extraction.
    /// </summary>
    public class ValidationException : Exception
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the ValidationException class.
        /// </summary>
        /// <param name="message">The error message that explains the reason for the exception.</param>
        /// <param name="isCritical">Whether the exception should be treated as a critical error.</param>
        public ValidationException(string message, bool isCritical = false) : base(message)
        {
            // The setter is private, so criticality is fixed when the exception is created and
            // defaults to false.
            this.IsCritical = isCritical;
        }

        #endregion

        #region Public properties

        /// <summary>
        /// Gets or sets whether the exception is designated as a critcal error.
        /// </summary>
        public bool IsCritical { get; private set; }

        #endregion
    }
}
