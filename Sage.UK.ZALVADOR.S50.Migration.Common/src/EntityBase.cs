using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    // Need to be able to mark entities as inactive if their names have already been used
    [Serializable]
    public abstract class EntityBase
    {
        /// <summary>
        /// Entities are active by default; subclasses override this to mark some inactive.
        /// </summary>
        public virtual bool IsEntityActive()
        {
            return true;
        }
    }
}
