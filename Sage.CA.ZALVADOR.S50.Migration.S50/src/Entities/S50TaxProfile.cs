/*
 * Holds a tax profile row with its names, linked sales and purchase tax accounts, tax number and
 * two revision numbers. It returns the tax-profile SQL, with no filter, as its default query.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;
using Sage.UK.ZALVADOR.S50.Migration.Common.Exceptions;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50TaxProfile : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }

        [Field("sName")]
        public string Name { get; set; }

        [Field("sNameF")]
        public string NameF { get; set; }

        [Field("lAcSalTax")]
        public int linkedAcctSal { get; set; }

        [Field("lAcPurTax")]
        public int linkedAcctPur { get; set; }

        [Field("sTaxId")]
        public string TaxNumber { get; set; }

        [Field("lLastRev")]
        public int CurrentRevision  { get; set; }

        [Field("LatestRev")]
        public int LatestRevision { get; set; }

        /// <summary>
        /// True only when CurrentRevision is strictly below LatestRevision. For example, 3 and 5
        /// give true, while 5 and 5 give false. The value is worked out on each read and has no
        /// column.
        /// </summary>
        public bool IsLegacyTax
        {
            get
            {
                return CurrentRevision < LatestRevision;
            }
        }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_TAX_PROFILE")
            };
        }
    }
}
