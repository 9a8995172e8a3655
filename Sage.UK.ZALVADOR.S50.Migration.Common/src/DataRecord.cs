/*
 * Pairs a string key with an untyped record object; both stay settable after construction.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class DataRecord : IDataEntity
    {
        public DataRecord(string key, object record)
        {
            Key = key;
            Record = record;
        }

        public string Key { get; set; }

        public object Record { get; set; }
    }
}
