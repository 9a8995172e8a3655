/*
 * Supplies ledger accounts other than bank accounts to the mapping step as an entity provider. The
 * constructor loads every nominal account through RecordsScanner, drops those whose class maps to
 * BANK and, when asked, drops inactive ones. The resulting list is held and shared by Count,
 * GetEntity and ListOfKeys. A failed scan leaves the list null, which those members turn into
 * zero, a NullDataRecord or null. The second constructor stores a ready sequence and skips both
 * loading and filtering.
 */
using System;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Diagnostics;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Threading;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class ControlAccountProvider : IEntityProvider, IDisposable
    {
       
        public string EntityName
        {
            get { return "#MappingGrid_Sage50Heading_LedgerAccounts#"; }
        }

        public int Count
        {
            get { return _s50ControlAccts != null ? _s50ControlAccts.Count() : 0; }
        }  


        #region ControlAccount provider
        IEnumerable<S50NominalAccount> _s50ControlAccts = null;

        public ControlAccountProvider(bool activeAccounts)
        {
            _s50ControlAccts = GetS50ControlAccounts();
            if (activeAccounts && _s50ControlAccts != null)
            {
                // ToList runs the Where once, so later Count, GetEntity and ListOfKeys calls do
                // not repeat the filter.
                _s50ControlAccts = _s50ControlAccts.Where(u => !u.Inactive).ToList<S50NominalAccount>();
            }
        }

        //for test only
        public ControlAccountProvider(IEnumerable<S50NominalAccount> s50ControlAcct)
        {
            _s50ControlAccts = s50ControlAcct;
        }
        #endregion
        #region IEntityProvider Members
        public IDataEntity GetEntity(string id)
        {
            // An empty id and a failed load both yield a NullDataRecord instead of null, so this
            // method always hands back an entity object.
            if (string.IsNullOrEmpty(id) || _s50ControlAccts == null)
                return new NullDataRecord();

            // Matches on the string form of Id with a linear scan; if ids repeat, the first match
            // wins.
            S50NominalAccount account = _s50ControlAccts.FirstOrDefault(acct => acct.Id.ToStr() == id);
            if (account == null)
                return new NullDataRecord();
            return new DataRecord(account.Id.ToStr(), account);
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            if (_s50ControlAccts == null)
                return null;
            string lang = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();
            // Display text is the account number, a dash and the name, using NameF when the
            // culture's two-letter language is fr; e.g. number 1060 and Name Chequing give "1060 -
            // Chequing". The culture is read at this call, but the Select is deferred, so items
            // and tags are built on each enumeration.
            return _s50ControlAccts.Select(acct =>  new IndexItem(acct.Id.ToStr(), String.Format("{0} - {1}",acct.AccountNoDisplayName, lang == "fr" || lang == "fr-ca" ? acct.NameF : acct.Name), CreateTags(acct)));
        }
        #endregion

        /// <summary>
        /// Gets all NominalAccount in Sage50
        /// </summary>
        /// <returns>S50NominalAccount</returns>
        /// <remarks>All of the ledger account in 50</remarks> 
        private IEnumerable<S50NominalAccount> GetS50ControlAccounts()
        {
            IEnumerable<S50NominalAccount> s50ControlAcct = null;
            // On PreScan.Fail an error is reported in the MapEntity area and null is returned, and
            // the constructor keeps that null as the list.
            var returnStatus = RecordsScanner.Instance.GetEntities<S50NominalAccount>(ref s50ControlAcct);
            if (returnStatus == PreScan.Fail)
            {
                Status.Error(StatusArea.MapEntity, ResourceUtil.GetString("ErrorReport_LoadGLAccounts"));
                return null;
            }
            return FilterBankAccounts(s50ControlAcct);
        }

        private IEnumerable<S50NominalAccount> FilterBankAccounts(IEnumerable<S50NominalAccount> s50NominalAccounts)
        {
            //Exclude bank accounts, as we do not need to retrieve them here
            var mapper = new AccountCategoryMappingHelper();
            var returnAccount = new List<S50NominalAccount>();
            foreach (var acc in s50NominalAccounts)
            {
                // The class is worked out from the account number together with the stored class,
                // and a case-insensitive compare against BANK drops bank accounts, so bank, Bank
                // and BANK are all excluded.
                var accountClass = mapper.GetS50AccountClass(acc.AccountNo, acc.AccountClass);
                Status.Debug("AccountClass", accountClass);
                if (string.Compare(accountClass, "BANK", true) != 0)
                {
                    returnAccount.Add(acc);
                }
            }
            return returnAccount;
        }

        private Dictionary<string, string> CreateTags(S50NominalAccount acct)
        {
            // Each index item carries the id string and both the Name and NameF values as tags.
            return new Dictionary<string, string>()
            {
                {"Id",acct.Id.ToStr()},
                {"Name",acct.Name},
                {"NameF",acct.NameF},
            };
        }
    
        #region IDisposable Members
        private bool disposedValue = false;		// To detect redundant calls

        /// <summary>
        /// This only records that disposal happened: nothing is released, and repeated calls have
        /// no further effect.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {
                disposedValue = true;
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            // Do not change this code.  Put cleanup code in Dispose(bool disposing) above.
            Dispose(true);
        }

        #endregion
        #endregion
    }
}
