using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// This class provides an abstract implementation of <see cref="IEntityProvider"/>.
    /// </summary>
    internal abstract class EntityProviderBase : IEntityProvider
    {


        #region IEntityProvider Members
        /// <summary>
        /// Gets the pluralised name of the entity, which is suitable for use in the user interface.
        /// </summary>
        public abstract string EntityName { get; }

        /// <summary>
        /// This member and ListOfKeys always throw. They are not virtual, so a subclass can only
        /// hide them, not override them.
        /// </summary>
        public IDataEntity GetEntity(string id)
        {
            throw new NotSupportedException();
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// The number of entities in database
        /// </summary>
        /// <remarks>
        /// This number is used to decide if paging should be enabled or not when a entity list is fetched.
        /// </remarks>
        public abstract int Count { get; }

        #endregion
    }
}
