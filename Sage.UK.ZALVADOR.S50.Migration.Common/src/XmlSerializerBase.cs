using System;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class XmlSerializerBase : IDisposable, IExporter
    {
        private bool _disposed;
        private static Type _currentSerializerType;
        private static XmlSerializer _currentSerializer;

        /// <summary>
        /// Only the most recent type is kept, so alternating between types rebuilds the serializer
        /// on every call.
        /// </summary>
        private static XmlSerializer Serializer<T>()
        {
            if (_currentSerializerType == typeof(T))
                return _currentSerializer;

            _currentSerializer = new XmlSerializer(typeof(T) );
            _currentSerializerType = typeof(T);
            return _currentSerializer;
        }

        /// <summary>
        /// Initialise an entity from Xml page fragment
        /// </summary>
        protected static T FromXml<T>(ref XmlReader reader)
        {
            try
            {
                return (T)Serializer<T>().Deserialize(reader);
            }
            catch (Exception)
            {
            }
            // Any deserialization error is swallowed and default(T) is returned, so callers must
            // check for it.
            return default(T);
        }

        public void ToXml(XmlWriter writer)
        {
            // Strings are cleaned before serializing, so the object's own properties are changed
            // and stay changed after the write.
            SanitizeXml();
            var ns = new XmlSerializerNamespaces();
            // An empty prefix and namespace stop the xsi and xsd namespace declarations from being
            // written on the root element.
            ns.Add(String.Empty, String.Empty);

            // Uses the run-time type, so derived classes serialize with all of their own
            // properties.
            var serializer = new XmlSerializer(GetType());
            serializer.Serialize(writer, this, ns);
        }

        /// <summary>
        /// Sanitize the strings that are written to XML
        /// </summary>
        private void SanitizeXml()
        {
            // Sanitize all string representations
            var stringProperties = GetType().GetProperties()
                .Where(pi => pi.PropertyType == (typeof(string)) && ((pi.GetGetMethod() != null) && (pi.GetSetMethod() != null))); 

            foreach (var propertyInfo in stringProperties)
            {
                // Get the value of the property
                string s = (string)GetProperty(this, propertyInfo.Name);

                // sainitize it
                string newValue = s.StripIllegalXml().FixDBLibDiacritics();

                // Set the sanitized value
                SetProperty(this, propertyInfo.Name, newValue);
            }
        }

        /// <summary>
        /// Get the value of a public instance field from an object (Microsoft Best Practice)
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="sPropertyName"></param>
        /// <returns></returns>
        protected static dynamic GetProperty(object obj, string sPropertyName)
        {
            return obj.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.GetProperty, null, obj, null);
        }

        /// <summary>
        /// Set the value of a public instance field of an object (Microsoft Best Practice)
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="sPropertyName"></param>
        /// <param name="value"></param>
        protected static void SetProperty(object obj, string sPropertyName, object value)
        {
            // The value goes through reflection by name, so the property must be public and accept
            // a string.
            obj.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.SetProperty, null, obj, new[] { value });
        }
        #region IDisposable Members

        // Boiler plate code - implements IDisposable - to ensure any external resources are de-allocated correctly

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
        }
        #endregion IDisposable Members
    }
}
