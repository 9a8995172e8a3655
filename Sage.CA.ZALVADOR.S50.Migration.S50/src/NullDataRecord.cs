/*
 * Missing-entity result: a DataRecord with an empty id and null payload.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class NullDataRecord : Sage.UK.ZALVADOR.S50.Migration.Common.DataRecord
    {
        public NullDataRecord() : base("", null)
        { }
    }
}
