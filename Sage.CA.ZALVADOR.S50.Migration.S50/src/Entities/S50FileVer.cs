/*
 * Holds a company database's file-version row (version number, data and database types, release
 * number and accountant-copy flag), loaded through the keyed SQL returned by GetDefaultQuery.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50FileVer : IRecord
    {
        [Field("nVers")]
        public int DBVersion { get; set; }
        [Field("nDataType")]
        public int DataType { get; set; }
        [Field("nDBType")]
        public int DBType { get; set; }
        [Field("sRelNum")]
        public string ReleaseNo { get; set; }
        [Field("bAcctCopy")]
        public bool IsAccountantCopy { get; set; }

        Query IRecord.GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_FILEVER")
            };
        }
    }
}
