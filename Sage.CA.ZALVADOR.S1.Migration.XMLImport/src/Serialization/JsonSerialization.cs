using Newtonsoft.Json;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Serialization;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Serialization
{
    /// <summary>
    /// Writes the entities as JSON. The property names are already the schema's snake_case names,
    /// so they are written as declared; null values are left out.
    /// </summary>
    public static class JsonSerialization
    {
        private static readonly JsonSerializerSettings _settings = new JsonSerializerSettings
        {
            NullValueHandling = NullValueHandling.Ignore
        };

        public static string ToJson(object entity)
        {
            return JsonConvert.SerializeObject(entity, _settings);
        }
    }
}

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    public partial class Provision
    {
        /// <summary>
        /// The whole provision file, including business or encrypted_business, whichever is set.
        /// </summary>
        public string ToJson()
        {
            return JsonSerialization.ToJson(this);
        }
    }

    public partial class Business
    {
        /// <summary>
        /// The business part alone, which is what gets encrypted.
        /// </summary>
        public string ToJson()
        {
            return JsonSerialization.ToJson(this);
        }
    }
}
