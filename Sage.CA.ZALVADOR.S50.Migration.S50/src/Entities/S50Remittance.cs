/*
 * Maps a remittance row (header id, vendor contact, date, reference, amount, bank account and
 * journal). Its default query adds the filter from Utility.GetFiscalDateFilter to the keyed SQL.
 */
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50Remittance : IRecord
    {
        [Field("lId")]
        public int Id { get; set; }
        [Field("HeaderId")]
        public int HeaderId { get; set; }
        [Field("lVenId")]
        public int ContactID { get; set; }
        [Field("sName")]
        public string ContactName { get; set; }
        [Field("dtDate")]
        public DateTime Date { get; set; }
        [Field("sSource")]
        public string Reference { get; set; }
        [Field("dAmount")]
        public decimal Amount { get; set; }
        [Field("lBnkAcctId")]
        public int BankAcctId { get; set; }
        [Field("lJourId")]
        public int JournalId { get; set; }
        /// <summary>
        /// Has no Field attribute, so it is not read from the row and stays false until something
        /// sets it.
        /// </summary>
        public bool HasBothEntries { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_REMITTANCE"),
                Filter = new List<QueryFilter>() { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
