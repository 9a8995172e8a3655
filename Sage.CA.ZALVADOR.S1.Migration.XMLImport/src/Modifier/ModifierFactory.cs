using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using System.Collections.Generic;
using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Modifier
{
    /// <summary>
    /// Returns the modifier(s) for the specified property, based on the Schema attribute(s) attached to it.
    /// </summary>
    public class ModifierFactory
    {
        /// <summary>
        /// Gets the modifiers for the specified property, in the same fixed order as the validators.
        /// </summary>
        /// <param name="property">The property for which to return modifiers.</param>
        /// <returns>The modifiers associated with the specified property; empty when it has none.</returns>
        public IEnumerable<IModifier> GetModifier(PropertyInfo property)
        {
            if (property.GetCustomAttribute<SchemaStringValueAttribute>() != null)
            {
                yield return new StringModifier();
            }

            if (property.GetCustomAttribute<SchemaNumberValueAttribute>() != null)
            {
                yield return new NumberModifier();
            }
        }
    }
}
