/*
 * Entity provider contract: a name, lookup by string id, a key list of IIndexItem values, and a
 * Count.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IEntityProvider
        {
        string EntityName { get; }
        IDataEntity GetEntity(string id);
        IEnumerable<IIndexItem> ListOfKeys();
        int Count { get; }
        }

    }
