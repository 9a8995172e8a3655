using System.Reflection;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Modifier
{
    /// <summary>
    /// Adjusts one property value to fit the Schema attribute that selected the modifier.
    /// </summary>
    public interface IModifier
    {
        /// <summary>
        /// Changes value in place when it does not fit; returns true only when value was replaced.
        /// </summary>
        bool Modify(PropertyInfo property, ref object value, string id, string reference);
    }
}
