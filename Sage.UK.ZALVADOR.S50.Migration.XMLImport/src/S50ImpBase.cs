/*
 * Gives import objects helpers that read and write members of late-bound objects by name, and
 * serializes the derived object itself to XML.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System;
    using System.Reflection;
    using System.Xml;
    using System.Xml.Serialization;

    public class S50ImpBase
    {
        protected object GetProperty(dynamic BaseObject, string sPropertyName)
        {
            return BaseObject.GetType().InvokeMember(sPropertyName, BindingFlags.GetProperty, null, BaseObject, null);
        }

        protected void SetProperty(dynamic BaseObject, string sPropertyName, object value)
        {
            BaseObject.GetType().InvokeMember(sPropertyName, BindingFlags.SetProperty, null, BaseObject, new object[] { value });
        }

        protected object GetField(dynamic BaseObject, string sFieldName)
        {
            // The chain is bound at run time: the Fields property comes back through reflection,
            // and Item and Value are then resolved dynamically on whatever that returns.
            return BaseObject.GetType().InvokeMember("Fields", BindingFlags.GetProperty, null, BaseObject, null).Item(sFieldName).Value;
        }

        protected void SetField(dynamic BaseObject, string sFieldName, object value)
        {
            BaseObject.GetType().InvokeMember("Fields", BindingFlags.GetProperty, null, BaseObject, null).Item(sFieldName).Value = value;
        }

        protected DateTime DeNullDate(dynamic date)
        {
            // A null date becomes DateTime.MinValue so callers always get a usable value; a
            // non-null value that is not a DateTime makes the cast fail.
            if (date == null)
            {
                return DateTime.MinValue;
            }
            return (DateTime) date;
        }

        public void ToXml(XmlWriter writer)
        {
            XmlSerializerNamespaces namespaces = new XmlSerializerNamespaces();
            // Mapping the empty prefix to the empty namespace keeps the serializer from adding its
            // default xsi and xsd declarations.
            namespaces.Add(string.Empty, string.Empty);
            // GetType returns the runtime type, so the derived class's public members are
            // serialized.
            XmlSerializer serializer = new XmlSerializer(base.GetType());
            serializer.Serialize(writer, this, namespaces);
        }
    }
}
