using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation
{
    /// <summary>
    /// Checks one property value against the Schema attribute that selected the validator.
    /// </summary>
    public interface IValidator
    {
        /// <summary>
        /// Validates the value of the property, reporting failures to the status log under the id and reference.
        /// </summary>
        /// <returns>true if the value meets the constraints; otherwise false.</returns>
        bool Validate(PropertyInfo property, dynamic value, string id, string reference);
    }
}
