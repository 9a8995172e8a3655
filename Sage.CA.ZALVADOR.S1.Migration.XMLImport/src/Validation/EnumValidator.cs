/*
 * Checks a property value against the allowed values in its SchemaEnumValueAttribute and reports
 * each failure to Status as a field-validation error. The value may be a single string or a
 * sequence of strings, and properties without the attribute always pass.
 */
using System.Linq;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    public class EnumValidator : IValidator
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
            // Each failed check clears this flag instead of returning, so a required-field error
            // and every invalid item in a list are all reported in one call.
            bool result = true;

            SchemaEnumValueAttribute schemaValue = property.GetCustomAttribute<SchemaEnumValueAttribute>();

            if (schemaValue == null)
                return true;

            //if required and empty
            if (schemaValue.IsRequired && value == null)
            {
                // The literal text "null" is shown as the offending value because there is no
                // value to display.
                ValidationMessage message = new ValidationMessage(id, property, "null", Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                Status.Error(StatusArea.FieldValidation, message.ToString());
                result = false;
            }

            //if empty null or include null skip it
            if (value == null)
                return result;

            // A null value has already returned, false when it was required and true otherwise, so
            // from here the value is known to be non-null.
            List<string> values = new List<string>();

            // A single string becomes a one-item list, while a value that is neither a string nor
            // a string sequence is reported here and leaves the list empty, so no item checks
            // follow.
            if (value is string)
                values.Add(value as string);
            else if (value is IEnumerable<string>)
            {
                foreach (string item in (value as IEnumerable<string>))
                    values.Add(item);
            }
            else
            {
                ValidationMessage errorMessage = new ValidationMessage(id, property, value ?? "", Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_InvalidEnum"), reference);
                Status.Error(StatusArea.FieldValidation, errorMessage.ToString());
                result = false;
            }

            foreach (string item in values)
            {
                // Each item outside the allowed list gets its own error, which lists the valid
                // options.
                if (!schemaValue.ValidValues.Contains(item))
                {
                    ValidationMessage message = new ValidationMessage(id, property, item ?? "", string.Format(Sage.UK.ZALVADOR.S50.Migration.Common.Resources.ResourceUtil.GetString("ErrorReport_InvalidEnumValue"), GetEnumString(schemaValue.ValidValues)), reference);
                    Status.Error(StatusArea.FieldValidation, message.ToString());
                    result = false;
                }
            }
            return result;
        }

        /// <summary>
        /// Joins the values with commas, so {"A","B","C"} gives "A,B,C"; a null input gives an
        /// empty string.
        /// </summary>
        private string GetEnumString(IEnumerable<string> enums)
        {
            if (enums == null)
                return string.Empty;

            System.Text.StringBuilder message = new System.Text.StringBuilder("");

            foreach (string enumValue in enums)
                message.AppendFormat("{0}{1}", message.Length > 0 ? "," : string.Empty, enumValue);

            return message.ToString();
        }


        #endregion
    }
}
