/*
 * Holds one row of a bank transfer journal entry, with the header's id, date, comment and currency
 * next to one detail line's account, amounts, comment and account class and type. Each property's
 * Field attribute names its source column. GetDefaultQuery returns the SQL stored under the
 * bank-transfer key, narrowed by Utility's fiscal date filter.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50BankTransfer : IRecord
    {
        [Field("lId")]
        public int JEntId { get; set; }

        [Field("dtJourDate")]
        public DateTime Date { get; set; }

        [Field("sComment")]
        public string Comment { get; set; }

        [Field("sCurrCode")]
        public string Currency { get; set; }

        [Field("nLineNum")]
        public int LineNum { get; set; }

        [Field("AccountNo")]
        public long AccountNo { get; set; }

        [Field("dAmount")]
        public decimal Amount { get; set; }

        [Field("dAmountFor")]
        public decimal AmountFor { get; set; }

        [Field("szComment")]
        public string DetailComment { get; set; }

        [Field("nAcctClass")]
        public int AccountClass { get; set; }

        [Field("nAcctType")]
        public int BankAccountType { get; set; }

        /// <summary>
        /// Has no Field attribute, so it names no column. ExportBankTranser reads it to skip rows
        /// that have already gone into a written transfer.
        /// </summary>
        public bool isPaired { get; set; }
       
        public Query GetDefaultQuery()
        {
            return new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_BANK_TRANSFER"),
                Filter = new List<QueryFilter> 
                {
                    Utility.GetFiscalDateFilter()
                }
            };
        }
    }
}
