/*
 * Carries company-wide settings read from the source, such as the account number length, the
 * multi-currency, cash-basis and negative-inventory flags, and the indices of the short date
 * format and separator. GetDefaultQuery returns the company-other SQL with no filter.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50CompanyOth : IRecord
    {
        [Field("nActNumLen")]
        public int AccountNumberLength { get; set; }

        [Field("bUseMCurr")]
        public bool UseMultiCurrency { get; set; }

        [Field("bCash")]
        public bool UseCashBasis { get; set; }

        [Field("bNegInv")]
        public bool AllowNegativeInventory { get; set; }

        [Field("nShortFmt")]
        public int ShortDateFormatIndex { get; set; }

        [Field("nShortSep")]
        public int ShortSeparatorIndex { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMP_OTHER")
            };
        }
    }
}
