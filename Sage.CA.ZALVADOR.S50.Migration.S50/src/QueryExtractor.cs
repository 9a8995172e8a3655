/*
 * Runs queries through DatabaseUtil and turns each result row into a new instance of a model type,
 * reporting problems through Status instead of throwing. Scan and ScanSingle pass a Query to a
 * private helper that builds an EntityMapper<T> and hands it to SelectQueryToReader. Each Map call
 * reads the reader's current row into a record, using the Field-marked properties of T and
 * converting and cleaning each value before it is set by reflection. Count runs a scalar query
 * instead. Failures are logged with message 1999 and become PreScan.AssumeCorrupt or a count of
 * -1.
 */
using Microsoft.CSharp.RuntimeBinder;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Collections;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text;
using System.Xml;


namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Provides methods to execute queries against the Sage 50 and retrieves the raw data
    /// </summary>
    public class QueryExtractor
    {
        /// <summary>
        /// Links one property of the model, and its declared type, to the column name it is read
        /// from; only GetFieldMappings creates these.
        /// </summary>
        private class FieldMapping
        {
            public string PropertyName { get; set; }
            public string FieldName { get; set; }
            public Type PropertyType { get; set; }

            public FieldMapping(string propertyName, Type propertyType, string fieldName)
            {
                PropertyName = propertyName;
                PropertyType = propertyType;
                FieldName = fieldName;
            }
        }

        /// <summary>
        /// Collects the records built for one query; the field mappings are worked out once in the
        /// constructor, so attribute reflection is not repeated for every row passed to Map.
        /// </summary>
        private class EntityMapper<T> : IEntityMapper where T : class, new()
        {
            private QueryExtractor _extractor;
            private IEnumerable<FieldMapping> _fieldMappings;
            private IList<T> _records = new List<T>();

            public EntityMapper(QueryExtractor extractor)
            {
                _extractor = extractor;
                _fieldMappings = _extractor.GetFieldMappings<T>();
            }

            public void Map(IDataReader reader)
            {
                var record = _extractor.ReadRecord<T>(reader, _fieldMappings);
                _records.Add(record);
            }

            public IList<T> GetMappedRecordList()
            {
                return _records;
            }
        }

        /// <summary>
        /// Replaces the caller's model with the records from the query, so an empty result still
        /// gives OK with an empty sequence; a null result or any exception is logged and reported
        /// as AssumeCorrupt.
        /// </summary>
        public PreScan Scan<T>(ref IEnumerable<T> model, Query query) where T : class, new()
        {
            Status.Debug(StatusArea.FileToArray, ResourceUtil.GetString("InfoReport_QueryExtractor_ReadData") + typeof(T).FullName);
            try
            {
                model = QueryRecords<T>(query);

                if (model == null)
                {
                    Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    new Exception(), 1999, ResourceUtil.GetString("ErrorReport_DBConnectionFail"));

                    return PreScan.AssumeCorrupt;
                }

            }
            catch (Exception e)
            {
                Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    e, 1999, "");
                return PreScan.AssumeCorrupt;
            }

            return PreScan.OK;
        }

        /// <summary>
        /// Starts at -1 so that both a null scalar and a caught exception leave the caller with -1
        /// as the failure value.
        /// </summary>
        public int Count<T>(Query query) where T : class, new()
        {

            int count = -1;
            Status.Debug(StatusArea.FileToArray, ResourceUtil.GetString("InfoReport_QueryExtractor_ReadData") + typeof(T).FullName);
            try
            {
                count = CountRecords(query);

                if (-1 == count)
                {
                    Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    new Exception(), 1999, ResourceUtil.GetString("ErrorReport_DBConnectionFail"));
                }

            }
            catch (Exception e)
            {
                Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    e, 1999, "");
            }

            return count;

        }


        /// <summary>
        /// Only the first mapped record is kept, although every row the reader yields is still
        /// mapped; no rows at all leaves model null, which is reported as AssumeCorrupt.
        /// </summary>
        public PreScan ScanSingle<T>(ref T model, Query query) where T : class, new()
        {
            Status.Debug(StatusArea.FileToArray, ResourceUtil.GetString("InfoReport_QueryExtractor_ReadData") + typeof(T).FullName);
            try
            {
                model = QuerySingleRecord<T>(query);


                if (model == null)
                {
                    Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    new Exception(), 1999, ResourceUtil.GetString("ErrorReport_DBConnectionFail"));

                    return PreScan.AssumeCorrupt;
                }
            }
            catch (Exception e)
            {
                Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                    e, 1999, "");
                return PreScan.AssumeCorrupt;
            }

            return PreScan.OK;
        }

        /// <summary>
        /// The mapper is typed as the interface for DatabaseUtil and cast back to the concrete type
        /// to read the collected list.
        /// </summary>
        private IEnumerable<T> QueryRecords<T>(Query query) where T : class, new()
        {
            IEntityMapper mapper = new EntityMapper<T>(this);

            DatabaseUtil db = new DatabaseUtil();
            db.SelectQueryToReader(query, mapper);

            return ((EntityMapper<T>)mapper).GetMappedRecordList();
        }

        /// <summary>
        /// A null scalar maps to -1; otherwise Convert.ToInt32 narrows the value, e.g. a long 42
        /// becomes 42, while a DBNull result throws and is caught and logged by Count.
        /// </summary>
        private int CountRecords(Query query)
        {
            DatabaseUtil db = new DatabaseUtil();
            object count = db.RunScalerQuery(query);

            if (count != null)
            {
                return Convert.ToInt32(count);
            }
            return -1;
        }

        private T QuerySingleRecord<T>(Query query) where T : class, new()
        {
            IEntityMapper mapper = new EntityMapper<T>(this);
                DatabaseUtil db = new DatabaseUtil();
                db.SelectQueryToReader(query, mapper);

                var entities = ((EntityMapper<T>)mapper).GetMappedRecordList();
                if (entities == null || entities.Count == 0)
                {
                    return null;
                }
                return entities.First();
        }

        /// <summary>
        /// Null and DBNull are never written, so the property keeps whatever value new T() gave it.
        /// </summary>
        private bool ShouldWriteProperty(object value)
        {
            return value != null && value.GetType() != typeof(DBNull);
        }

        /// <summary>
        /// Fills a new T unless an existing record is passed in. Columns are matched
        /// case-insensitively and missing ones are only logged at debug level and skipped. Any
        /// exception while reading or setting a field abandons the whole record and returns null.
        /// </summary>
        private T ReadRecord<T>(IDataReader reader, IEnumerable<FieldMapping> fieldMappings, T record = null) where T : class, new()
        {
            if (record == null)
            {
                record = new T();
            }

            foreach (var fieldMapping in fieldMappings)
            {
                object value = null;
                try
                {
                    if (!HasColumn(reader, fieldMapping.FieldName))
                    {
                        Status.Debug(this, string.Format("DEBUG: {0}, Query missing the data for: {1}", typeof(T).FullName, fieldMapping.FieldName));
                        continue;
                    }
                    // Convert before cleaning so that byte arrays and ints destined for string
                    // properties are already text when checked.
                    value = ConvertType(reader[fieldMapping.FieldName], fieldMapping.PropertyType);
                    if (fieldMapping.PropertyType == typeof(string))
                    {
                        //clear it out if it has bad code
                        string text = value as string;
                        // Characters XML cannot hold are stripped rather than rejected, so the row
                        // is still imported with the offending characters removed.
                        if (!IsValidXmlString(text))
                        {
                            text = RemoveInvalidXmlChars(text);
                            value = text;
                        }
                    }
                    if (ShouldWriteProperty(value))
                    {
                        // Sets the public instance property by name; if ConvertType left the value
                        // in a type the property cannot take, this throws and the catch below
                        // drops the record.
                        record.GetType().InvokeMember(fieldMapping.PropertyName, BindingFlags.SetProperty | BindingFlags.Public | BindingFlags.Instance, null, record, new object[] { value });
                    }
                }
                catch (Exception e)
                {
                    string errMessage = string.Format(ResourceUtil.GetString("ErrorReport_QueryExtractor_Exception"), e.Message, value == null ? "null" : value.GetType().ToString());
                    Status.Error(StatusArea.FileToArray, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1999), this),
                        new Exception(), 1999, e.Message);
                    return null;
                }
            }
            return record;
        }

        /// <summary>
        /// Removes invalid xml characters from the a text
        /// </summary>
        /// <param name="text">string from which we need to remove characters</param>
        /// <returns>string with valid xml chars</returns>
        private string RemoveInvalidXmlChars(string text)
        {
            // Keeps each character for which XmlConvert.IsXmlChar is true, in the original order.
            return new string(text.Where(ch => XmlConvert.IsXmlChar(ch)).ToArray());
        }

        /// <summary>
        /// Verifies whether the text has valid xml chars for conversion whilst writing to file.
        /// </summary>
        /// <param name="text">text which needs to be checked</param>
        /// <returns>valid or invalid</returns>
        private bool IsValidXmlString(string text)
        {
            // Null or whitespace-only text counts as valid, which also keeps a null string out of
            // RemoveInvalidXmlChars, where calling Where on it would throw.
            if (String.IsNullOrWhiteSpace(text))
            {
                return true;
            }
            try
            {
                // VerifyXmlChars throws on the first character not allowed in XML; the catch turns
                // any exception into false.
                System.Xml.XmlConvert.VerifyXmlChars(text);
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Converts types.
        /// </summary>
        /// <param name="value">A value.</param>
        /// <param name="conversionType">Type of the conversion.</param>
        /// <returns>A converted type</returns>
        private object ConvertType(object value, Type conversionType)
        {
            // Handles only a fixed set of source and target type pairs; any other pair, or a
            // conversion that throws, returns the value unchanged, leaving the property setter to
            // accept or reject it.
            if (value != null)
            {
                if (value is DBNull)
                {
                    // DBNull is passed back untouched so ShouldWriteProperty can skip it.
                    return value;
                }
                if (value.GetType() == conversionType)
                {
                    return value;
                }
                try
                {
                    if (conversionType == typeof(bool))
                    {
                        // Convert.ToBoolean accepts numbers and text, e.g. 0 gives false, 3 gives
                        // true and "True" gives true.
                        value = Convert.ToBoolean(value);
                    }
                    else if (conversionType == typeof(string))
                    {
                        if (conversionType == typeof(string) && (value.GetType() == typeof(byte[])))
                        {
                            // Decodes with Encoding.Default, so the resulting text depends on the
                            // platform's default encoding.
                            value = Encoding.Default.GetString((byte[])value);
                        }
                        else if (value.GetType() == typeof(int))
                        {
                            value = ((int)value).ToString();
                        }
                    }
                    else if (conversionType == typeof(decimal))
                    {
                        if (conversionType == typeof(decimal) && value.GetType() == typeof(double))
                        {
                            // A double column read for a decimal property, e.g. 12.5, becomes
                            // 12.5m.
                            value = Convert.ToDecimal(value);
                        }
                    }
                    else if (conversionType == typeof(int))
                    {
                        if (conversionType == typeof(int) && value.GetType() == typeof(long))
                        {
                            // A long such as 5L becomes int 5; a value outside the int range
                            // throws here and the original long is kept.
                            value = Convert.ToInt32(value);
                        }
                    }
                    else if (conversionType == typeof(DateTime))
                    {
                        if (conversionType == typeof(System.DateTime) && (value.GetType() == typeof(string)))
                        {
                            // Parses with the current culture, so the accepted date layouts follow
                            // the machine's regional settings.
                            value = Convert.ToDateTime(value);
                        }
                    }
                }
                catch (Exception)
                {
                    //NoChange
                }
            }
                return value ;
        }

            /// <summary>
            /// Queries the schema table on every call, which happens once per mapped field for each
            /// row; a null reader reports no columns.
            /// </summary>
            private bool HasColumn(IDataReader reader, string columnName)
        {
            if (reader == null)
            {
                return false;
            }
            // Compares ignoring case, so a mapping for "Name" matches a column returned as "NAME".
            return reader.GetSchemaTable().AsEnumerable().Any(
                c => string.Equals(c["ColumnName"].ToString(), columnName, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Builds the mappings from public properties carrying FieldAttribute, including inherited
        /// attribute definitions; a property whose attribute has no FieldName is left out and so is
        /// never filled.
        /// </summary>
        private IEnumerable<FieldMapping> GetFieldMappings<T>() where T : class
        {
            IList<FieldMapping> mappings = new List<FieldMapping>();
            var properties = typeof(T).GetProperties().Where(property => property.IsDefined(typeof(FieldAttribute), true));
            foreach (var propertyInfo in properties)
            {
                var attr = propertyInfo.GetCustomAttribute<FieldAttribute>();
                if (attr != null && attr.FieldName != null)
                {
                    mappings.Add(new FieldMapping(propertyInfo.Name, propertyInfo.PropertyType, attr.FieldName));
                }

            }
            return mappings;
        }

        private string GetQueryStr(string stringID)
        {
            char[] TabS = new char[1];
            TabS[0] = ',';
            // The assembly's full name is split at the first comma to keep its simple name, e.g.
            // "MyAssembly, Version=..." gives the base name "MyAssembly.Queries.S50_Scanner_sql".
            ResourceManager resourceManager = new ResourceManager(Assembly.GetExecutingAssembly().ToString().Split(TabS, 10)[0] + ".Queries.S50_Scanner_sql", Assembly.GetExecutingAssembly());
            // Looks the string up for the current UI culture's resources; ResourceManager returns
            // null when the id is not found.
            return resourceManager.GetString(stringID, CultureInfo.CurrentCulture);
        }
    }
}
