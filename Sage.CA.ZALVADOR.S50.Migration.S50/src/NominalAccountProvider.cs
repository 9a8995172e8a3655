/*
 * Supplies ledger accounts read from the company database as mapping entities. The constructor
 * loads the accounts once through RecordsScanner with a named SQL query, keeps no list when the
 * scanner reports an invalid file name, and can drop inactive accounts. The other members only
 * read that stored list: GetEntity looks an account up by the string form of its Id, and
 * ListOfKeys builds display items sorted by account number, with tags for group, class, number and
 * the inactive flag.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class NominalAccountProvider : IEntityProvider, IDisposable
    {
        private IEnumerable<S50NominalAccount> _list;

        public NominalAccountProvider(bool activeOnly)
        {
            Query qDbAccountStatements = new Query
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_ACCOUNTINFO")
            };

            // Only a FILENAME_INVALID result discards the list; any other result keeps what the
            // ref argument holds.
            if ( RecordsScanner.Instance.GetEntities(ref _list, qDbAccountStatements) == PreScan.FILENAME_INVALID )
                _list = null;

            // ToList materializes the filtered list once, so later lookups do not re-run the
            // filter.
            if (activeOnly && _list != null)
                _list = _list.Where(u => !u.Inactive).ToList();
        }

        public string EntityName
        {
            get => "#MappingGrid_Sage50Heading_LedgerAccounts#";
        }

        /// <summary>
        /// An empty id or no list gives a DataRecord with an empty id and null data; an id that
        /// matches no account gives a DataRecord with that id and null data, never a null return.
        /// </summary>
        public IDataEntity GetEntity(string id)
        {
            if (string.IsNullOrEmpty(id) || _list == null)
                return new DataRecord("", null);
            
            S50NominalAccount account = _list.FirstOrDefault(i => i.Id.ToString() == id);
            
            return new DataRecord(id, account);
        }

        /// <summary>
        /// The Select is deferred, so tags and display names are computed again each time the
        /// result is enumerated.
        /// </summary>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            // A missing list gives an empty key list when the database file was invalid,
            // like Count and GetEntity.
            return (_list ?? Enumerable.Empty<S50NominalAccount>()).ToList().OrderBy(item => item.AccountNo).Select(item =>
                new IndexItem(item.Id.ToString(), AccountDisplayName(item), CreateTags(item)));
        }

        /// <summary>
        /// A new AccountCategoryMappingHelper is made for each account, and the group is derived
        /// from the account number alone; values are stored through ToString, so InActive holds
        /// True or False.
        /// </summary>
        private Dictionary<string, string> CreateTags(S50NominalAccount account)
        {
            Dictionary<string, string> tags = new Dictionary<string, string>();
            AccountCategoryMappingHelper helper = new AccountCategoryMappingHelper();
           
            var accountGroup = helper.GetS50AccountGroup(account.AccountNo);
           
            tags["AccountGroup"] = accountGroup;
            tags["AccountClass"] = account.AccountClass.ToString();
            tags["AccountNo"] = account.AccountNo.ToString();
            tags["InActive"] = account.Inactive.ToString();

            return tags;
        }

        private string AccountDisplayName(S50NominalAccount item)
        {
            string culture = System.Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();
            // A culture whose two-letter language is French uses NameF, any other uses Name; for
            // example, number 1060 with the name Bank gives 1060 - Bank.
            string itemName = (culture == "fr" || culture == "fr-ca") ? item.NameF : item.Name;
            string resultName = string.Format("{0} - {1}", item.AccountNoDisplayName.ToString(), itemName);

            return resultName;

        }

        #region IEntityProvider impl
        /// <summary>
        /// Enumerates the stored list each time; with no list the count is 0.
        /// </summary>
        public int Count => _list?.Count() ?? 0;


        public void Dispose()
        {
        }
        #endregion /* IEntityProvider impl */
    }
}
