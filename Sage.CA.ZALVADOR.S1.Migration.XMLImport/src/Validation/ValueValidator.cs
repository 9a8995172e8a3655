using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Validates a value agains the constraints defined by it's SchemaValueAttribute definition.
    /// </summary>
    public class ValueValidator : IValidator
    {
        #region Public methods

        /// <summary>
        /// Validates the specified value against the constraints defined by it's SchemaValueAttribute definition.
        /// </summary>
        /// <param name="property">A System.Reflection.PropertyInfo object representing the property to validate.</param>
        /// <param name="value">The value of the property to validate.</param>
        /// <param name="id">A optional unique id to associate with the object being validated, which is used when reporting validation errors.</param>
        /// <param name="reference">A optional reference to associate with the object being validated, which is used when reporting validation errors.</param>
        /// <returns>True if the supplied value is valid according to the specified constraints, or false if the supplied value does not meet the constraints.</returns>
        public bool Validate(PropertyInfo property, dynamic value, string id, string reference)
        {
            var result = true;
            // The property must carry a SchemaValueAttribute, because the result is used on the
            // next line without a null check.
            var schemaValue = property.GetCustomAttribute<SchemaValueAttribute>();

            // Since value is dynamic, the call binds at runtime. The value must be null or a
            // string here, or binding to string.IsNullOrEmpty fails.
            if (schemaValue.IsRequired && string.IsNullOrEmpty(value))
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                Status.Error(StatusArea.DataValidation, message.ToString());
                result = false;
            }

            // Only the required rule is applied here; length and pattern limits are not checked.
            return result;
        }

        #endregion
    }
}
