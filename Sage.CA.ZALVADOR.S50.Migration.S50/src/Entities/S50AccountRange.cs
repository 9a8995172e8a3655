using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// One range of account numbers for an account class, taken from the start and end columns.
    /// </summary>
    public class S50AccountRange : IRecord
    {
        /// <summary>
        /// The numbers must match the nAcctClass values stored in the database; changing them
        /// changes which stored class each name stands for.
        /// </summary>
        public enum S50AccountClass
        {
            //if we need to change number equates of  Account Class
            //then we can just change these enums accordingly
            Asset = 1,
            Liability = 2,
            Equity = 3,
            Revenue = 4,
            Expense = 5
        }

        [Field ("nAcctClass")]
        public int AccountClass { get; set; }

        [Field("lStartAcct")]
        public long StartAccount { get; set; }

        [Field("lEndAcct")]
        public long EndAccount { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_ACCOUNT_RANGE")
            };
        }

    }
}
