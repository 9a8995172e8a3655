using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Reflection;
using System.Text.RegularExpressions;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Validates a string value against the constraints defined by the SchemaStringValueAttribute.
    /// </summary>
    public class StringValidator : ValidatorBase, IValidator
    {
        #region Public methods

        /// <summary>
        /// Validates the specified value against the constraints defined by the SchemaStringValueAttribute.
        /// </summary>
        /// <param name="property">A System.Reflection.PropertyInfo object representing the property to validate.</param>
        /// <param name="value">The value of the property to validate.</param>
        /// <param name="id">A optional unique id to associate with the object being validated, which is used when reporting validation errors.</param>
        /// <param name="reference">A optional reference to associate with the object being validated, which is used when reporting validation errors.</param>
        /// <returns>true if the supplied value meets the validation constraints; otherwise false.</returns>
        public bool Validate(PropertyInfo property, dynamic value, string id, string reference)
        {
            var result = true;
            // Conversion runs before the attribute check, so a value that cannot be converted is
            // reported even on a property without SchemaStringValueAttribute. A failed conversion
            // gives null, which is then treated as an empty value.
            string stringValue = GetStringValue(value);
            var attribute = property.GetCustomAttribute<SchemaStringValueAttribute>();

            // With no string attribute there are no constraints, so any value passes.
            if (attribute == null)
            {
                return true;
            }

            // Check if required and not empty
            if (attribute.IsRequired && string.IsNullOrEmpty(stringValue))
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                Status.Error(StatusArea.DataValidation, message.ToString());
                result = false;
            }

            // Null or empty values stop here, so MinLength, MaxLength and Pattern are never
            // checked for them. An optional empty field passes, and a required empty field has
            // already been reported above.
            if(string.IsNullOrEmpty(stringValue))
            {
                return result;
            }

            // Check length
            if (stringValue.Length > attribute.MaxLength)
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", string.Format(ResourceUtil.GetString("ErrorReport_ExceededMaxLength"), attribute.MaxLength), reference);
                Status.Warn(StatusArea.DataValidation, message.ToString());
                result = false;
            }

            if (stringValue.Length < attribute.MinLength)
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_MinLengthRequirement"), reference);
                Status.Error(StatusArea.DataValidation, message.ToString());
                result = false;
            }

            // Check pattern
            if (attribute.Pattern != null)
            {
                // Regex.IsMatch succeeds if the pattern matches anywhere in the value, so the
                // whole value is only checked when the pattern is anchored.
                if (!Regex.IsMatch(stringValue, attribute.Pattern))
                {
                    ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_InvalidCharacters"), reference);
                    Status.Error(StatusArea.DataValidation, message.ToString());
                    result = false;
                }
            }

            return result;
        }

        #endregion
    }
}
