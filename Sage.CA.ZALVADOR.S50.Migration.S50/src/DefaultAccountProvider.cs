/*
 * Supplies every ledger account, bank accounts included, as an entity provider for the mapping
 * step. The constructor loads nominal accounts through RecordsScanner and, when activeOnly is set,
 * keeps only active ones in a list that GetEntity, ListOfKeys and Count all read. When the scan
 * fails the list stays null, giving a NullDataRecord, a null key list and a count of zero. The
 * test constructor stores the supplied sequence untouched.
 */
using System;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Threading;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class DefaultAccountProvider : IEntityProvider, IDisposable
    {
       
        //Should match what is in the mapping file.
        public string EntityName
        {
            get { return "#MappingGrid_Sage50Heading_LedgerAccounts#"; }
        }

        #region DefaultAccount provider
        
        IEnumerable<S50NominalAccount> _s50NominalAccounts=null;
        
        public DefaultAccountProvider(bool activeOnly)
        {
            _s50NominalAccounts = GetS50NominalAccounts();
            if (activeOnly && _s50NominalAccounts != null)
            {
                // The filtered result is copied to a list once, so later members do not repeat the
                // Where.
                _s50NominalAccounts = _s50NominalAccounts.Where(u => !u.Inactive).ToList<S50NominalAccount>();
            }
        }

        //for test only
        public DefaultAccountProvider(IEnumerable<S50NominalAccount> s50NominalAccount)
        {
            _s50NominalAccounts = s50NominalAccount;
        }
        #endregion
        #region IEntityProvider Members
        public IDataEntity GetEntity(string id)
        {
            // An empty id and a missing list both give a NullDataRecord rather than null.
            if (string.IsNullOrEmpty(id) || _s50NominalAccounts == null)
                return new NullDataRecord();

            // Ids are compared as strings, and the first account whose Id string equals id is
            // returned.
            S50NominalAccount account = _s50NominalAccounts.FirstOrDefault(acct => acct.Id.ToStr() == id);
            if (account == null)
                return new NullDataRecord();
            return new DataRecord(account.Id.ToStr(), account);
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            if (_s50NominalAccounts == null)
                return null;
            string lang = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();
            // Each key shows the account number and name, switching to NameF when the current
            // culture language is fr. The culture is read at this call, but items are built only
            // when the result is enumerated.
            return _s50NominalAccounts.Select(acct => new IndexItem(acct.Id.ToStr(), 
                                string.Format("{0} - {1}", acct.AccountNoDisplayName, lang == "fr" || lang == "fr-ca" ? acct.NameF : acct.Name), CreateTags(acct)));
        }

        public int Count
        {
            get
            {
                if (_s50NominalAccounts!=null)
                {
                    return _s50NominalAccounts.Count();
                }
                return 0;
            }
        }
        #endregion

        /// <summary>
        /// Gets all NominalAccount in Sage50
        /// </summary>
        /// <returns>S50NominalAccount</returns>
        /// <remarks>All of the ledger account in 50</remarks> 
        private IEnumerable<S50NominalAccount> GetS50NominalAccounts()
        {
            IEnumerable<S50NominalAccount> s50nominalAccts = null;
            var returnStatus = RecordsScanner.Instance.GetEntities<S50NominalAccount>(ref s50nominalAccts);
            // A failed scan is reported as a MapEntity error. Unlike ControlAccountProvider, a
            // successful scan is returned without removing bank accounts.
            if (returnStatus == PreScan.Fail)
            {
                Status.Error(StatusArea.MapEntity, ResourceUtil.GetString("ErrorReport_LoadGLAccounts"));
                return null;
            }
            return s50nominalAccts;
        }

        private Dictionary<string, string> CreateTags(S50NominalAccount acct)
        {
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
        /// Sets the flag on the first call only; nothing else is released.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {
                disposedValue = true;
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Because this is an explicit implementation, Dispose is reachable only through an
        /// IDisposable reference or a using block.
        /// </summary>
        void IDisposable.Dispose()
        {
            // Do not change this code.  Put cleanup code in Dispose(bool disposing) above.
            Dispose(true);
        }

        #endregion
        #endregion
    }
}
