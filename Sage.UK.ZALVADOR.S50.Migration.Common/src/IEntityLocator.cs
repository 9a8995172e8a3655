/*
 * Returns entities of a type T that must derive from EntityBase and have a parameterless
 * constructor.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IEntityLocator
        {
        /// <summary>
        /// includeInactive defaults to true, so a call that omits it asks for inactive entities as
        /// well.
        /// </summary>
        IEnumerable<T> GetEntitiesOfType<T>(bool includeInactive = true) where T : EntityBase, new();
        }
    }
