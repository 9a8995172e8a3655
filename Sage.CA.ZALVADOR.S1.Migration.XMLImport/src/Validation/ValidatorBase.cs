using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// A base class for all <see cref="IValidator"/> implementations
    /// </summary>
    public class ValidatorBase
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ValidatorBase"/> class.
        /// </summary>
        public ValidatorBase()
        {
            // Validators start non-silent unless a caller sets Silent afterwards.
            this.Silent = false;
        }

        #region Public properties

        /// <summary>
        /// Gets or sets if the validation process, when invoked, shouldn't show the "Evaluate validation rules" message on the migration scrren. This allows only the final instance to show it.
        /// </summary>
        public bool Silent { get; set; }

        #endregion

        #region Protected methods


        /// <summary>
        /// Converts a value to a string
        /// </summary>
        /// <param name="value">Value to be converted</param>
        /// <returns>String representation of Value, or null if not convertible</returns>
        protected string GetStringValue(dynamic value)
        {
            try
            {
                // Callers treat a null result as a missing value, so a value that cannot be
                // converted is handled like an empty one.
                return Convert.ToString(value);
            }
            catch (Exception e)
            {
                // An empty id makes ToString print only the exception message, without the value
                // or property.
                ValidationMessage message = new ValidationMessage("", null, value ?? "", e.Message, null);
                Status.Error(StatusArea.DataValidation, message.ToString());
                return null;
            }
        }

        #endregion
    }
}
