using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using static Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Entity provider for data source being a .Net entity collection
    /// </summary>
    internal class Sage50NominalAccountProvider : IEntityProvider
    {
        /// <summary>
        /// Kept in the same shape as the other providers. Count and ListOfKeys reflect whatever
        /// this list holds at construction.
        /// </summary>
        readonly List<IIndexItem> _nominalAccounts;

        /// <summary>
        /// Entity provider for data source being a .Net entity collection
        /// </summary>
        public Sage50NominalAccountProvider()
        {
            // Starts empty, so Count is 0 and every GetEntity call carries a null item.
            _nominalAccounts = new List<IIndexItem>
            {
            };
        }

        public string EntityName => "Control Account";

        /// <summary>
        /// Get an entity given its id
        /// </summary>
        /// <param name="id">the id</param>
        /// <returns>the entity</returns>
        public IDataEntity GetEntity(string id)
        {
            // An exact key match is needed. With no items, the DataRecord always wraps null.
            return new DataRecord(id, _nominalAccounts.FirstOrDefault(e => e.Key == id));
        }

        /// <summary>
        /// List of ids available
        /// </summary>
        /// <returns>enumerable list of ids</returns>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _nominalAccounts;
        }

        /// <summary>
        /// Count of entities available
        /// </summary>
        public int Count => _nominalAccounts.Count;


        /// <summary>
        /// Create an index item
        /// </summary>
        /// <param name="id">id</param>
        /// <param name="description">description</param>
        /// <param name="acctTypeTag">account type</param>
        private IIndexItem CreateItem(int id, string description, string acctTypeTag, SdoControlTypes controlTypeTag)
        {
            // Same tag layout as the control account provider: ControlType as the numeric enum
            // text, AccountType as a free text tag.
            var result = new IndexItem(id.ToStr(), description);
            result.AddTag("ControlType", ((int) controlTypeTag).ToString());
            result.AddTag("AccountType", acctTypeTag);
            return result;
        }
    }
}
