using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// The singleton that encapsulates all the SBD records required for the scan.
    /// Because all of these records may be used by numerous entities scan
    /// operations, keeping copies of them will help to speed up the scanning process,
    /// save memory and time.
    /// </summary>
    public class RecordsScanner
    {
        #region Data Members

        // singleton object of this class
        private static RecordsScanner _instance = null;

        // a list of different records

        private S50CompanyRecord                _company = null;
        private IEnumerable<S50AccountRange>    _accountRange;

        #endregion

        #region Properties

        /// <summary>
        /// this class is implemented as a singleton. so access is allowed only for its
        /// static member.
        /// </summary>
        public static RecordsScanner Instance
        {
            get 
            {
                // The instance is created lazily with no locking, so first access is meant to come
                // from one thread.
                if (_instance == null)
                {
                    _instance = new RecordsScanner();                
                }

                return _instance;
            }
        }

        /// <summary>
        /// reset the static member.
        /// this is called form the entire export process is done. 
        /// </summary>
        public static void PurgeInstance()
        {
            // The next access to Instance builds a new scanner, dropping the cached company and
            // account ranges.
            _instance = null;
        }

        #endregion

        #region Constructors

        /// <summary>
        /// private constructor of this singleton.
        /// </summary>    
        private RecordsScanner()
        {
        }

        #endregion

        #region Methods

        /// <summary>
        /// get a collection of Entity records according to the query. if the given
        /// query is null, then it will use the Entity's default query.
        /// </summary>
        /// <typeparam name="T">It must implement IRecord, have defaultconstructure</typeparam>
        /// <param name="list"></param>
        /// <param name="query"></param>
        /// <returns> the state of the scan.</returns>
        public PreScan GetEntities<T>(ref IEnumerable<T> list, Query query = null) where T : class, IRecord, new()
        {
            Status.Debug(StatusArea.DatabaseScan, string.Format(ResourceUtil.GetString("InfoReport_RecordScanner_ReadEntityList"), typeof(T).Name));

            QueryExtractor extractor = new QueryExtractor();
            // The scan fills the list by reference and returns the scan state.
            return extractor.Scan(ref list, GetQuery<T>(query));
        }

        public PreScan GetSingleEntity<T>(ref T model, Query query = null) where T : class, IRecord, new()
        {
            Status.Debug(StatusArea.DatabaseScan, string.Format(ResourceUtil.GetString("InfoReport_RecordScanner_ReadEntityList"), typeof(T).Name));

            QueryExtractor extractor = new QueryExtractor();
            // Fills a single record by reference, using T's default query when none is given.
            return extractor.ScanSingle(ref model, GetQuery<T>(query));
        }

        /// <summary>
        /// get the number of records for an entity according to the parameters
        /// given.
        /// </summary>
        /// <typeparam name="T">It must implement IRecord, have defaultconstructure</typeparam>
        /// <param name="isActiveOnly"></param>
        /// <param name="query"></param>
        /// <returns></returns>
        public int GetDataCounts<T>(bool isActiveOnly, Query query = null) where T : class, IRecord, new()
        {
            QueryExtractor extractor = new QueryExtractor();
            // The count is logged after it is read, together with the entity type name.
            int count = extractor.Count<T>(GetCountQuery<T>(isActiveOnly, query));

            Status.Debug(StatusArea.DatabaseScan, string.Format(ResourceUtil.GetString("InfoReport_RecordScanner_CountEntityList"), typeof(T).Name, count));
            return count;
        }

        /// <summary>
        /// Read the first record from COMPANY Table
        /// </summary>
        /// <returns></returns>
        public PreScan ScanCompany(ref S50CompanyRecord company)
        {
            // The company record is read once and cached until PurgeInstance. Later calls return
            // the cached record with PreScan.None instead of the scan state.
            if (_company != null)
            {
                company = _company;
                return PreScan.None;
            }

            Status.Debug(StatusArea.DataCollection, ResourceUtil.GetString("InfoReport_RecordScanner_ReadCompany"));

            PreScan state = GetSingleEntity(ref _company);

            company = _company;

            return state;
        }

        /// <summary>
        /// Read all the account range records
        /// </summary>
        /// <param name="accountRange"></param>
        /// <returns></returns>
        public PreScan ScanAccountRange(ref IEnumerable<S50AccountRange> accountRange) 
        {
            // The account ranges are cached in the same way. A scan that leaves the list null is
            // run again on the next call.
            if (_accountRange != null)
            {
                accountRange  = _accountRange;
                return PreScan.None;
            }
            
            Status.Debug(StatusArea.AccountMapping, ResourceUtil.GetString("InfoReport_RecordScanner_ReadAccountRange"));
            PreScan state = GetEntities(ref _accountRange);
            
            accountRange  = _accountRange;
            
            return state;
        }

        /// <summary>
        /// Get the Fiscal Start Date 
        /// </summary>
        /// <returns></returns>
        public DateTime? ScanFiscalStartDate(int histSetNo)
        {
            // A negative set number gives null without a query. Set 0 reads the last-year fiscal
            // start date; any higher number is formatted into the historical query.
            if (histSetNo < 0)
                return null;

            Status.Debug(StatusArea.AccountMapping, ResourceUtil.GetString("InfoReport_RecordScanner_ReadFSDate"));
           
            string queryStr = null;
            if (histSetNo == 0)
            {
                queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_LY_FISCAL_START_DATE");
            }
            else
            {
                queryStr = string.Format(Utility.GetQueryStr("S50_SCANNER_SQLSELECT_HISTORICAL_FISCAL_START_DATE"), histSetNo.ToString());
            }

            Query query = new Query { SqlQuery = queryStr };

            DatabaseUtil db = new DatabaseUtil();
            Object value = db.RunScalerQuery(query);
            
            // A null scalar result gives null. Any other value must convert to a DateTime, or
            // Convert throws.
            if (value != null )
                return Convert.ToDateTime(value);

            return null;
        }

        /// <summary>
        /// Get the Fiscal Start Date of Earliest Historical Set
        /// </summary>
        /// <returns></returns>
        public DateTime? ScanEarliestFiscalStartDate()
        {
            Status.Debug(StatusArea.AccountMapping, ResourceUtil.GetString("InfoReport_RecordScanner_ReadHistFSDate"));

            string queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_MIN_HISTORICAL_FISCAL_START_DATE");
            Query query = new Query { SqlQuery = queryStr};
            DatabaseUtil db = new DatabaseUtil();
            Object value = db.RunScalerQuery(query);

            // Falls back to the last-year fiscal start date when the historical sets query returns
            // null. Null is returned only when both queries do.
            if (value != null)
                return Convert.ToDateTime(value);

            queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_LY_FISCAL_START_DATE");
            query = new Query { SqlQuery = queryStr };

            value = db.RunScalerQuery(query);

            if (value != null)
                return Convert.ToDateTime(value);

            return null;
        }

        /// <summary>
        /// Get the Earliest Transaction Date 
        /// </summary>
        /// <returns></returns>
        public DateTime? ScanEarliestTxnDate()
        {
            string queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_MIN_JOURENT_DATE");
            Query query = new Query { SqlQuery = queryStr };
            DatabaseUtil db = new DatabaseUtil();
            Object value = db.RunScalerQuery(query);

            if (value != null)
                return Convert.ToDateTime(value);

            return null;
        }

        /// <summary>
        /// Check if Simply data is supported
        /// </summary>
        /// <returns></returns>
        public bool IsSage50Supported()
        {
            string queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_DOGRN_SUPPORTED");
            Query query = new Query { SqlQuery = queryStr };
            DatabaseUtil db = new DatabaseUtil();
            Object value = db.RunScalerQuery(query);

            // With no result from the first query the data counts as supported. Otherwise the
            // second query must return true.
            Boolean IsDoGrnRecordsSupported = false;
            if (value != null)
                IsDoGrnRecordsSupported = Convert.ToBoolean(value);

             //Check ARTran and APTran
            if( IsDoGrnRecordsSupported)
            {
                queryStr = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_TRANSACTION_TYPE_SUPPORTED");
                query = new Query { SqlQuery = queryStr };
                db = new DatabaseUtil();
                value = db.RunScalerQuery(query);

                return (value != null && Convert.ToBoolean(value)); 
            }
            
            // Data whose first check is false is still reported as supported.
            return (true);
           
        }

        /// <summary>
        /// Gets the Invoice and deposit Balances from database for a given account.
        /// </summary>
        /// <returns></returns>
        public Boolean CheckSage50ARAPDataConsistency(Int64 ARecAcctId, Int64 ARecDepositAcctId, Int64 APayAcctId, Int64 APayDepositAcctId)
        {
            Decimal MappedARInvBalance = 0;
            Decimal MappedARDepBalance = 0;
            Decimal MappedAPInvBalance = 0;
            Decimal MappedAPDepBalance = 0;

            Decimal l_InvARBal = 0;
            Decimal l_DepARBal = 0;
            Decimal l_InvAPBal = 0;
            Decimal l_DepAPBal = 0;

            Object value;

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AR_INV_BALANCE")));
            // Each mapped total adds a home-currency and a foreign-currency query result, each
            // rounded to 2 places away from zero, so 10.005 becomes 10.01. A null result adds
            // nothing.
            if (value != null)
                MappedARInvBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AR_INV_BALANCE_FOREIGN")));
            if (value != null)
                MappedARInvBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AR_DEPOSIT_BALANCE")));
            if (value != null)
                MappedARDepBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AR_DEPOSIT_BALANCE_FOREIGN")));
            if (value != null)
                MappedARDepBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AP_INV_BALANCE")));
            if (value != null)
                MappedAPInvBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AP_INV_BALANCE_FOREIGN")));
            if (value != null)
                MappedAPInvBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AP_DEPOSIT_BALANCE")));
            if (value != null)
                MappedAPDepBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            value = new DatabaseUtil().RunScalerQuery(new Query(Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_AP_DEPOSIT_BALANCE_FOREIGN")));
            if (value != null)
                MappedAPDepBalance += Decimal.Round(Convert.ToDecimal(value), 2, MidpointRounding.AwayFromZero);

            string AcctBalanceQuery = Utility.GetQueryStr("S50_SCANNER_SQLSCALAR_GET_ACCT_BALANCE");

            // An account id of 0 skips that side, leaving its account balances at 0. The mapped
            // totals are still compared against them.
            if (ARecAcctId != 0)
            {
                value = new DatabaseUtil().RunScalerQuery(new Query(String.Format(AcctBalanceQuery, ARecAcctId)));
                // Account balances are compared unrounded, unlike the mapped totals.
                if (value != null)
                    l_InvARBal = Convert.ToDecimal(value);

                // When the deposit account is the receivable account itself, or zero, its balance
                // is not read again, so l_DepARBal stays 0.
                if (ARecAcctId != ARecDepositAcctId && ARecDepositAcctId != 0)
                {
                    value = new DatabaseUtil().RunScalerQuery(new Query(String.Format(AcctBalanceQuery, ARecDepositAcctId)));
                    if (value != null)
                        l_DepARBal = Convert.ToDecimal(value);

                    // Reverse the sign of MappedARDepBalance if the the account is NOT of the group "ASSET" or "EXPENSE"
                    AccountCategoryMappingHelper l_Helper = new AccountCategoryMappingHelper();
                    // A receivable deposit account outside the ASSET and EXPENSE groups has its
                    // mapped deposit total negated before the comparison. This runs only when a
                    // separate, non-zero deposit account is given.
                    if (l_Helper.GetS50AccountGroup(ARecDepositAcctId) != "ASSET" &&
                        l_Helper.GetS50AccountGroup(ARecDepositAcctId) != "EXPENSE")
                    {
                        MappedARDepBalance *= -1;
                    }
                }
            }

            if (APayAcctId != 0)
            {
                value = new DatabaseUtil().RunScalerQuery(new Query(String.Format(AcctBalanceQuery, APayAcctId)));
                if (value != null)
                    l_InvAPBal = Convert.ToDecimal(value);

                if (APayAcctId != APayDepositAcctId && APayDepositAcctId != 0)
                {
                    value = new DatabaseUtil().RunScalerQuery(new Query(String.Format(AcctBalanceQuery, APayDepositAcctId)));
                    if (value != null)
                        l_DepAPBal = Convert.ToDecimal(value);

                    // Reverse the sign of MappedAPDepBalance if the the account is of the group "ASSET" or "EXPENSE"
                    AccountCategoryMappingHelper l_Helper = new AccountCategoryMappingHelper();
                    // The payable side is the reverse: the mapped deposit total is negated only
                    // when the deposit account is in the ASSET or EXPENSE group.
                    if (l_Helper.GetS50AccountGroup(APayDepositAcctId) == "ASSET" ||
                        l_Helper.GetS50AccountGroup(APayDepositAcctId) == "EXPENSE")
                    {
                        MappedAPDepBalance *= -1;
                    }
                }
            }
            // The data is consistent only when, for both receivables and payables, invoice plus
            // deposit balances from the transaction queries equal the matching account balances.
            // For example, AR invoices 100.00 and deposits -20.00 pass against account balances
            // 90.00 and -10.00, since both sides total 80.00.
            if ((MappedARInvBalance + MappedARDepBalance) != (l_InvARBal + l_DepARBal) ||
                (MappedAPInvBalance + MappedAPDepBalance) != (l_InvAPBal + l_DepAPBal))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Find a specific qurey string basing on the given record
        /// </summary>
        /// <typeparam name="T">It must implement IRecord, have defaultconstructure</typeparam>
        /// <returns></returns>
        private Query GetQuery<T>(Query query = null) where T : class, IRecord, new()
        {
            // A query given by the caller wins. Otherwise a new T supplies its own default query.
            if (query != null) return query;
            IRecord rec = (IRecord)Activator.CreateInstance(typeof(T));
            return rec.GetDefaultQuery();
        }

        /// <summary>
        /// Get query (String) basing on using type
        /// </summary>
        /// <typeparam name="T">It must implement IRecord, have defaultconstructure</typeparam>
        /// <param name="isActiveOnly"></param>
        /// <param name="query"></param>
        /// <returns></returns>
        private Query GetCountQuery<T>(bool isActiveOnly, Query query = null) where T : class, IRecord, new()
        {
            // Chooses the count query by the simple type name, so a renamed entity class falls to
            // default. The active-only form appends a suffix clause after a space.
            switch (typeof(T).Name)
            {
                case "S50Customer":
                    return new Query
                    {
                        SqlQuery = (isActiveOnly == false) ?
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_CUSTOMERS") :
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_CUSTOMERS") + " " + Utility.GetQueryStr("S50_SCANNER_SQLACTIVE_SUFFIX_CUSTOMERS")
                    };
                case "S50Vendor":
                    return new Query
                    {
                        SqlQuery = (isActiveOnly == false) ?
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_VENDORS") :
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_VENDORS") + " " + Utility.GetQueryStr("S50_SCANNER_SQLACTIVE_SUFFIX_VENDORS")
                    };
                case "S50Inventory":
                    return new Query
                    {
                        SqlQuery = (isActiveOnly == false) ?
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_INVENTORY") : 
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_INVENTORY") + " " +  Utility.GetQueryStr("S50_SCANNER_SQLACTIVE_SUFFIX_INVENTORY") 
                    };
                case "S50NominalAccount":
                    return new Query
                    {
                        SqlQuery = (isActiveOnly == false) ?
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_ACCOUNTS") :
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_ACCOUNTS") + " " + Utility.GetQueryStr("S50_SCANNER_SQLACTIVE_SUFFIX_ACCOUNTS")
                    };
                case "S50Employee":
                    return new Query
                    {
                        SqlQuery = (isActiveOnly == false) ?
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_EMPLOYEE") :
                            Utility.GetQueryStr("S50_SCANNER_SQLCOUNT_EMPLOYEE") + " " + Utility.GetQueryStr("S50_SCANNER_SQLACTIVE_SUFFIX_EMPLOYEE")
                    };
                // Types not listed here give a null query.
                default: 
                    return null;
            }
        }

        /// <summary>
        /// Count the occurences of a pattern string
        /// </summary>        
        /// <param name="text"> string which is to be searched</param>        
        /// <param name="pattern"> pattern string that is to be searched for</param>        
        /// <returns></returns>
        private int CountStringOccurrences(string text, string pattern)
        {
            // Loop through all instances of the pattern in 'text'.
            int count = 0;
            int i = 0;
            while ((i = text.IndexOf(pattern, i)) != -1)
            {
                // The search resumes after each match, so matches never overlap: "aaaa" holds "aa"
                // twice.
                i += pattern.Length;
                count++;
            }
            return count;
        }

        #endregion
    }
}
