using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using System.Collections.Generic;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Returns the appropiate validator(s) for the specified property, based on the Schema attribue(s) attached to it.
    /// </summary>
    public class ValidatorFactory
    {
        /// <summary>
        /// Gets the validator for the specified property.
        /// </summary>
        /// <param name="property">The property for which to return a validator.</param>
        /// <returns>The validator associated with the specified property.</returns>
        public IEnumerable<IValidator> GetValidators(PropertyInfo property)
        {
            // Each attribute is checked on its own, so a property with several schema attributes
            // gets one validator per attribute, in this fixed order. A property with none gives an
            // empty sequence. Because the method uses yield, the attributes are read only when the
            // result is enumerated, and each enumeration creates new validators.
            if (property.GetCustomAttribute<SchemaStringValueAttribute>() != null)
            {
                yield return new StringValidator();
            }

            if (property.GetCustomAttribute<SchemaEmailValueAttribute>() != null)
            {
                yield return new EmailValidator();
            }

            if (property.GetCustomAttribute<SchemaEnumValueAttribute>() != null)
            {
                yield return new EnumValidator();
            }

            if (property.GetCustomAttribute<SchemaNumberValueAttribute>() != null)
            {
                yield return new NumberValidator();
            }

            if (property.GetCustomAttribute<SchemaArrayValueAttribute>() != null)
            {
                yield return new ArrayValidator();
            }           
        }
    }
}
