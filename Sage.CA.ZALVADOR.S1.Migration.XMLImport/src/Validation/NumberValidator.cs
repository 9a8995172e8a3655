using System;
using System.Linq;
using System.Text;
using System.Reflection;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard.Diagnostics;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// NumberValidator evaluates the attributes applied to Number fields in the mapping classes.
    /// </summary>
    public class NumberValidator : ValidatorBase, IValidator
    {
        /// <summary>
        /// Validates a Number field based on the V-type specification in the class attributes.
        /// </summary>
        /// <param name="property">The class property</param>
        /// <param name="value">The value of the field as read from the xml file</param>
        /// <param name="id">The unique id of the record - used in the error message</param>
        /// <param name="reference">A text description to identify the record for the error message</param>
        /// <returns>true/false whether the value is valid according to the validation rules.  Can throw ValidationException which should be caught in the importer and logged</returns>
        public bool Validate(PropertyInfo property, dynamic value, string id, string reference)
        {
            bool ok = true;
            SchemaNumberValueAttribute numberAttribute = property.GetCustomAttribute<SchemaNumberValueAttribute>();

            // Properties without a number attribute have no rules and always pass.
            if (numberAttribute == null)
            {
                return true;
            }

            if ((numberAttribute.IsRequired) && value == null)
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_RequiredField"), reference);
                Status.Error(StatusArea.None, message.ToString());
                ok = false;
            }

            // A null value stops here, so a missing optional field is never checked for type or
            // range.
            if (value == null)
            {
                return ok;
            }

            // Non-numeric values are logged and reported as invalid without throwing, so the range
            // checks below never see them.
            if (!BelviVanImportHelper.IsNumber(value))
            {
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_InvalidNumber"), reference);
                Status.Error(StatusArea.None, message.ToString());
                ok = false;
                return ok;
            }
            // The conversion runs only after IsNumber has accepted the value, and comparisons are
            // done as double.
            double val = Convert.ToDouble(value);

            // The maximum is inclusive: a value equal to MaxValue passes. Range failures throw
            // rather than log, leaving the importer to record them.
            if (val > numberAttribute.MaxValue)
            {
                // Throw a new invalid value exception
                ValidationMessage message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_ValueTooHigh"), reference);
                ok = false;
                throw new ValidationException(message.ToString(), false);
            }
            // The minimum is inclusive unless ExclusiveMinimum is set, so with MinValue 0 and
            // ExclusiveMinimum true a value of 0 is rejected, while 0.01 passes.
            if ((val < numberAttribute.MinValue) || ((val == numberAttribute.MinValue) && (numberAttribute.ExclusiveMinimum == true)))
            {
                ValidationMessage message;
                // A zero minimum gets the positive-value message instead of the generic too-low
                // message.
                if (numberAttribute.MinValue != 0)
                {
                    // Throw a new invalid value exception
                    message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_ValueTooLow"), reference);
                }
                else
                {
                    // Throw a new invalid value exception
                    message = new ValidationMessage(id, property, value ?? "", ResourceUtil.GetString("ErrorReport_PositiveValue"), reference);
                }

                ok = false;
                throw new ValidationException(message.ToString(), false);
            }

            return ok;
        }
    }
}
