using System.Text.RegularExpressions;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Checks a property only when it carries SchemaEmailValueAttribute; any other property passes
    /// unchecked.
    /// </summary>
    public class EmailValidator : ValidatorBase, IValidator
    {
        #region IValidator Members

        /// <summary>
        /// Validate the property value using the attributes assigned to the property
        /// </summary>
        /// <param name="property">Property being validated</param>
        /// <param name="value">Property value</param>
        /// <param name="id">Record ID</param>
        /// <returns>true if the value is valid, otherwise false</returns>
        public bool Validate(System.Reflection.PropertyInfo property, dynamic value, string id, string reference)
        {
            bool result = true;

            string stringValue = GetStringValue(value);

            SchemaEmailValueAttribute schemaValue = property.GetCustomAttribute<SchemaEmailValueAttribute>();

            if (schemaValue == null)
                return true;

            //if required and empty
            if (string.IsNullOrEmpty(stringValue) && schemaValue.IsRequired)
            {
                // When Silent is set, the value still fails but nothing is reported.
                if (!Silent)
                {
                    ValidationMessage message = new ValidationMessage(id, property, value ?? "", Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                    Status.Error(StatusArea.FieldValidation, message.ToString());
                }
                // Does not return here, so a required empty value falls through to the empty check
                // below and returns false.
                result = false;
            }

            //if empty but not manditory skip it
            if (string.IsNullOrEmpty(stringValue))
                return result;


            //if a pattern is defined and the pattern does not matcht the value
            if (schemaValue.Pattern != null && !Regex.IsMatch(stringValue, schemaValue.Pattern))
            {
                if (!Silent)
                {
                    ValidationMessage message = new ValidationMessage(id, property, value ?? "", Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_InvalidEmailAddress"), reference);
                    Status.Error(StatusArea.FieldValidation, message.ToString());
                }
                result = false;
            }


            return result;
        }
        #endregion

    }
}
