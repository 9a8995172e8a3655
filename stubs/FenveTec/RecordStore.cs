// Stand-in for the record files of the UK accounts product's data-objects engine: the records of
// one object kind in a company folder, kept in <Kind>.xml there. Field values keep their types
// (the types of Layouts.txt where it names the field), so a later read unboxes as the wrappers do.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace FenveTec
{
    internal class RecordStore
    {
        private readonly string _file;

        internal RecordStore(string kind, string file)
        {
            Kind = kind;
            _file = file;
            if (File.Exists(file))
            {
                Records.AddRange(XDocument.Load(file).Root.Elements("Record").Select(ReadRecord));
            }
        }

        internal string Kind { get; }

        /// <summary>
        /// Record n is Records[n - 1].
        /// </summary>
        internal List<Dictionary<string, object>> Records { get; } = new List<Dictionary<string, object>>();

        internal void Save()
        {
            new XDocument(new XElement("Records", new XAttribute("kind", Kind),
                Records.Select(record => new XElement("Record",
                    record.Where(field => field.Value != null).Select(field =>
                        new XElement("F", new XAttribute("n", field.Key), new XAttribute("t", field.Value.GetType().Name), ToText(field.Value)))))))
                .Save(_file);
        }

        private static Dictionary<string, object> ReadRecord(XElement record)
        {
            var fields = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var field in record.Elements("F"))
            {
                var type = Type.GetType("System." + (string)field.Attribute("t"));
                fields[(string)field.Attribute("n")] = type == typeof(DateTime)
                    ? DateTime.Parse(field.Value, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
                    : Convert.ChangeType(field.Value, type, CultureInfo.InvariantCulture);
            }

            return fields;
        }

        private static string ToText(object value)
        {
            if (value is DateTime date) return date.ToString("o", CultureInfo.InvariantCulture);
            if (value is double number) return number.ToString("R", CultureInfo.InvariantCulture);
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }
    }

    /// <summary>
    /// The field types of each object kind (embedded Layouts.txt).
    /// </summary>
    internal static class Layouts
    {
        private static readonly Dictionary<string, Dictionary<string, Type>> _kinds = Load();

        /// <summary>
        /// The declared type of a field, or null when the layout does not name it.
        /// </summary>
        internal static Type FieldType(string kind, string field)
        {
            return _kinds.TryGetValue(kind, out var fields) && fields.TryGetValue(field, out var type) ? type : null;
        }

        /// <summary>
        /// The value to store for a field: converted to its declared type (enumerations to their
        /// number), null reading as the empty value of that type.
        /// </summary>
        internal static object Coerce(string kind, string field, object value)
        {
            var type = FieldType(kind, field);
            if (value is Enum)
            {
                value = Convert.ChangeType(value, Enum.GetUnderlyingType(value.GetType()), CultureInfo.InvariantCulture);
            }

            if (type == null)
            {
                return value;
            }

            return value == null ? Empty(type) : Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// What a field that was never written reads as.
        /// </summary>
        internal static object Empty(string kind, string field)
        {
            var type = FieldType(kind, field);
            return type == null ? null : Empty(type);
        }

        private static object Empty(Type type)
        {
            return type == typeof(string) ? string.Empty : Activator.CreateInstance(type);
        }

        private static Dictionary<string, Dictionary<string, Type>> Load()
        {
            var kinds = new Dictionary<string, Dictionary<string, Type>>(StringComparer.OrdinalIgnoreCase);
            Dictionary<string, Type> current = null;
            using (var reader = new StreamReader(Assembly.GetExecutingAssembly().GetManifestResourceStream("FenveTec.Layouts.txt")))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    line = line.Trim();
                    if (line.Length == 0 || line.StartsWith("#"))
                    {
                        continue;
                    }

                    if (line.StartsWith("["))
                    {
                        current = new Dictionary<string, Type>(StringComparer.OrdinalIgnoreCase);
                        kinds[line.Trim('[', ']')] = current;
                        continue;
                    }

                    var parts = line.Split(new[] { ':' }, 2);
                    var type = Type.GetType("System." + parts[0].Trim());
                    foreach (var name in parts[1].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                    {
                        current[name] = type;
                    }
                }
            }

            return kinds;
        }
    }
}
