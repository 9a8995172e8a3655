/*
 * Describes one detail line of a bank-transfer journal entry, found by JEntId and LineNum, with
 * the account, home and foreign amounts, comment and account class and type. Its default query is
 * the transfer-detail SQL with no fiscal date filter, unlike S50BankTransfer.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50BankTransferDetails : IRecord
    {
        [Field("lJEntId")]
        public int JEntId{ get; set; }

        [Field("nLineNum")]
        public int LineNum { get; set; }

        [Field("AccountNo")]
        public long AccountNo { get; set; }

        [Field("dAmount")]
        public decimal Amount { get; set; }

        [Field("dAmountFor")]
        public decimal AmountFor { get; set; }

        [Field("szComment")]
        public string Comment { get; set; }

        [Field("nAcctClass")]
        public int AccountClass { get; set; }

        [Field("nAcctType")]
        public int BankAccountType { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_BANK_TRANSFER_DETAIL")
            };
        }
    }
}
