namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Base of the wrappers over the SDO file objects (setup data, control data, categories,
    /// currencies, departments), whose records are read and written by record number; the file
    /// object itself is created through S50Base.CreateFileBaseObject.
    /// </summary>
    public class S50FileBase : S50Base
    {
        /// <summary>
        /// Get a value from an object's property by name using reflection.
        /// </summary>
        public static new dynamic GetProperty(object sdoobject, string sPropertyName)
        {
            return sdoobject.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.GetProperty, null, sdoobject, null);
        }

        /// <summary>
        /// Set a value in an object's property by name using reflection.
        /// </summary>
        public static new void SetProperty(object sdoobject, string sPropertyName, object value)
        {
            sdoobject.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.SetProperty, null, sdoobject, new[] { value });
        }
    }
}
