/*
 * Maps each control account type to one account reference, kept in ascending order of the type's
 * numeric value. Adding a type that is already present is ignored, so the first reference added
 * for it is kept.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ControlAccountsDictionary : SortedDictionary<SageMigration.SdoControlTypes, string>
    {
        /// <summary>
        /// Hides the base Add rather than overriding it, so a call made through a base-class or
        /// IDictionary reference still throws on a duplicate key.
        /// </summary>
        public new void Add(SageMigration.SdoControlTypes controlTypes, string accountRef)
        {
            if (!ContainsKey(controlTypes))
            {
                base.Add(controlTypes, accountRef);
            }
        }
    }
}
