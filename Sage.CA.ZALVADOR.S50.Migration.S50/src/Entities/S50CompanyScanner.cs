/*
 * Defines three record classes whose properties are tied to source column names by Field
 * attributes: a company record, a nominal (ledger) account and a tax rate. Each one supplies its
 * own select statement through GetDefaultQuery, which looks up the SQL text by key with
 * Utility.GetQueryStr. The company record also computes two values from its other properties:
 * whether it is in history mode, and the province name.
 */
using System;
using System.Data.SqlClient;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// Holds one company's header data. ContactCount, BankAccountCount and AccountsStartDate have
    /// no Field attribute, so no column attribute ties them to the query.
    /// </summary>
    public class S50CompanyRecord : IRecord
    {
        #region IRecord Properties

        [Field("lId")]
        public string ID { get; set; }

        [Field("sCompName")]
        public string Name { get; set; }

        [Field("sStreet1")]
        public string Street1 { get; set; }

        [Field("sStreet2")]
        public string Street2 { get; set; }

        [Field("sCity")]
        public string City { get; set; }

        [Field("nProvNum")]
        public int ProvNum { get; set; }

        [Field("sCountry")]
        public string Country { get; set; }

        [Field("sPostZip")]
        public string PostCode { get; set; }

        [Field("sPhone1")]
        public string Phone1 { get; set; }

        [Field("sPhone2")]
        public string Phone2 { get; set; }

        [Field("sFax")]
        public string Fax { get; set; }

        [Field("sSBusNum")]
        public string BusinessNum { get; set; }

        [Field("nCompType")]
        public int IndustryType { get; set; }

        /// <summary>
        /// The date properties are nullable, so a date that is absent from the source can be held
        /// as null instead of a fixed date value.
        /// </summary>
        [Field("dtSDate")]
        public DateTime? FiscalStartDate { get; set; }

        [Field("dtFDate")]
        public DateTime? FiscalEndDate { get; set; }

        [Field("dtSDateLY")]
        public DateTime? FiscalStartDateLY { get; set; }

        [Field("sCurrCode")]
        public string BaseCurrCode { get; set; }

        [Field("dtCDate")]
        public DateTime? ConversionDate { get; set; }

        [Field("dtUDate")]
        public DateTime? SessionDate { get; set; }

        [Field("dtLtstTran")]
        public DateTime? LastTransDate { get; set; }

        [Field("bReadyGEN")]
        public bool IsReadyGEN { get; set; }
        [Field("bReadyVEN")]
        public bool IsReadyVEN { get; set; }
        [Field("bReadyCEN")]
        public bool IsReadyCEN { get; set; }
        [Field("bReadyMEN")]
        public bool IsReadyMEN { get; set; }
        [Field("bReadyINV")]
        public bool IsReadyINV { get; set; }

        /// <summary>
        /// Is true only when all five ready flags are false. For example, IsReadyINV alone being
        /// true makes it false.
        /// </summary>
        public bool IsInHistoryMode
        {
            get
            {
                return !IsReadyGEN && !IsReadyVEN && !IsReadyCEN && !IsReadyMEN && !IsReadyINV;
            }
        }

        public int ContactCount { get; set; }

        public int BankAccountCount { get; set; }

        public DateTime AccountsStartDate { get; set; }

        [Field]
        public string ReleaseNo{ get; set; }

        [Field]
        public int DBVersion { get; set; }

        #region IRecord Members

        /// <summary>
        /// Returns a new Query on each call. The SQL text is not in this class; it is fetched by
        /// the key shown.
        /// </summary>
        public Query GetDefaultQuery()
        {
            return new Query() { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_COMPANY") };
        }

        #endregion

        #endregion

        /// <summary>
        /// Caches the province name, whether it was set directly or looked up by the getter.
        /// </summary>
        private string _provName;
        public string Prov
        {
            set
            {
                _provName = value;
            }
            // When no name is set and ProvNum is not -1, the name is looked up once from ProvNum
            // and kept. A name assigned through the setter takes precedence over the lookup. A
            // cached name is not refreshed if ProvNum changes later. With ProvNum -1 and no name
            // set, the getter returns the unset value unchanged.
            get
            {
                if (string.IsNullOrEmpty(_provName) && ProvNum != -1)
                {
                    _provName = Utility.GetProvinceName(ProvNum);
                }
                return _provName;
            }
        }
    }

    /// <summary>
    /// A ledger account row, including its bank details and GIFI code.
    /// </summary>
    public class S50NominalAccount : IRecord
    {

        #region IRecord Properties

        [Field("lIntrnalId")]
        public int InternalID { get; set; }

        [Field("sName")]
        public string Name { get; set; }

        [Field("sNameAlt")]
        public string NameF { get; set; }

        [Field("AccountNo")]
        public long AccountNo { get; set; }

        [Field("AccountNoDisplayName")]
        public long AccountNoDisplayName { get; set; }

        [Field("Balance")]
        public decimal Balance { get; set; }

        [Field("ForeignBalance")]
        public decimal ForeignBalance { get; set; }

        [Field("bInactive")]
        public bool Inactive { get; set; }

        [Field("cFunc")]
        public string Type { get; set; }

        [Field("bUsed")]
        public bool IsUsed { get; set; }

        [Field("bCredit")]
        public bool IsCreditCardAcct { get; set; }

        [Field("bInvent")]
        public bool IsInventoryAcct { get; set; }

        [Field("bAllocate")]
        public bool IsAllocatedToProject { get; set; }

        [Field("bDoBRec")]
        public bool IsSetForBankRec { get; set; }

        [Field("nAcctClass")]
        public int AccountClass { get; set; }

        [Field("nAcctType")]
        public int BankAccountType { get; set; }

        [Field("sAcctNotes")]
        public string AccountNotes { get; set; }

        [Field("sCurrCode")]
        public string CurrencyCode { get; set; }

        [Field("sBrnchName")]
        public string BranchName { get; set; }

        [Field("sTranNum")]
        public string TranNumber { get; set; }

        [Field("sAcctNum")]
        public string AccountNum { get; set; }

        [Field("sBankName")]
        public string BankName { get; set; }
        
        [Field("sGifiCode")]
        public string GifiCode { get; set; }

        /// <summary>
        /// Narrows AccountNo to an int. Convert.ToInt32 throws OverflowException for a long outside
        /// the Int32 range, such as 3,000,000,000.
        /// </summary>
        public int Id
        {
            get { return Convert.ToInt32(AccountNo); }

        }
        #endregion

        #region IRecord Members

        public Query GetDefaultQuery()
        {
            return new Query() { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_ACCOUNTINFO") };
        }

        #endregion
    }

    /// <summary>
    /// A tax code together with its rate and its names in both languages.
    /// </summary>
    public class S50TaxRate : IRecord
    {
        #region IRecord Properties

        [Field("ID")]
        public long Id { get; set; }

        [Field("TAXCODE")]
        public string Code { get; set; }

        [Field("TAXCODE_NAME")]
        public string CodeName { get; set; }

        [Field("TAXCODE_NAME_ALT")]
        public string CodeNameF { get; set; }

        [Field("TAXRATE")]
        public double Rate { get; set; }

        #endregion

        #region IRecord Members

        public Query GetDefaultQuery()
        {
            return new Query() { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_TAXRATE") };
        }

        #endregion
    }
}
