using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Department list for mapping, covering departments 0 to 999.
    /// </summary>
    internal class Sage50NominalDepartmentProvider : IEntityProvider
    {
        readonly List<IIndexItem> _departments;

        public Sage50NominalDepartmentProvider()
        {
            _departments = new List<IIndexItem>();
            // Builds 1000 entries, one per department number 0 to 999.
            for (int i = 0; i < 1000; i++)
            {
                _departments.Add(CreateItem(i));
            }
        }


        public string EntityName => "Department";

        /// <summary>
        /// Get an entity given its id
        /// </summary>
        /// <param name="id">the id</param>
        /// <returns>the entity</returns>
        public IDataEntity GetEntity(string id)
        {
            // Keys are offset by 10000, so department 5 is looked up as "10005", not "5". This is
            // a linear search over 1000 items.
            return new DataRecord(id, _departments.FirstOrDefault(e => e.Key == id));
        }

        /// <summary>
        /// List of ids available
        /// </summary>
        /// <returns>enumerable list of ids</returns>
        public IEnumerable<IIndexItem> ListOfKeys()
        {
            return _departments;
        }

        /// <summary>
        /// Count of entities available
        /// </summary>
        public int Count => _departments.Count;

        private IIndexItem CreateItem(int department)
        {
            // Key adds 10000, so 0 becomes "10000" and 999 becomes "10999". The description is the
            // plain department number.
            return new IndexItem((department + 10000).ToStr(), department.ToStr());
        }
    }
}
