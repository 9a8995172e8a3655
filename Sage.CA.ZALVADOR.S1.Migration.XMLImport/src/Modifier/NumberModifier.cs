using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Reflection;
using System.Text;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Modifier
{
    public class NumberModifier : IModifier
    {
        public bool Modify(PropertyInfo property, ref dynamic value, string id, string reference)
        {
            // Get the attributes
            var schemaNumberAttribute = property.GetCustomAttribute<SchemaNumberValueAttribute>();
            // If the attribute is not there we are not dealing with this type of property.
            if (schemaNumberAttribute == null)
            {
                // Returning false leaves the value untouched so another modifier can handle the
                // property.
                return false;
            }

            // If the value is empty
            if (value == null)
            {
                // if required populate it properly
                if (schemaNumberAttribute.IsRequired)
                {
                    // The literal is typed decimal so the field gets the same type as converted
                    // values below.
                    value = 0M;
                    // Send message to migration log
                    string message = string.Format(ResourceUtil.GetString("ErrorReport_RequiredFieldNotProvided"), property.ReflectedType.Name, property.Name, value);
                    Status.Info(StatusArea.RecordProcessing, message, 0);
                    return true;
                }

                // An optional missing number stays null and is not reported.
                return false;
            }

            // Convert value to decimal.
            value = Convert.ToDecimal(value);

            // If we need to round, perform the rounding.
            if (schemaNumberAttribute.RequiresRounding)
            {
                // MidpointRounding.AwayFromZero rounds halves away from zero in both signs: with 2
                // places, 2.345 becomes 2.35 and -2.345 becomes -2.35, where the default banker's
                // rounding would give 2.34.
                decimal roundedValue = decimal.Round(value, schemaNumberAttribute.DecimalPlaces, MidpointRounding.AwayFromZero);

                // Check if the value has changed
                if (roundedValue != value)
                {
                    // Create validation message stating changes made to value and log it.
                    ValidationMessage validationMessage = new ValidationMessage(id, property, Convert.ToString(value), string.Format(ResourceUtil.GetString("ErrorReport_ValueChangedTo"), Convert.ToString(roundedValue)), reference, null);
                    Status.Info(StatusArea.RecordProcessing, validationMessage.ToString(), 1070);
                    // Log before assigning so the message records both the original and the
                    // rounded value.
                    value = roundedValue;
                    return true;
                }
            }

            // Also reached when no rounding is needed or it changed nothing.
            return false;
        }
    }
}
