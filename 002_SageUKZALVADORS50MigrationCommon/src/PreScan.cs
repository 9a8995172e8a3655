using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum PreScan
    {
        /// <summary>
        /// The comments record the default ordinals.
        /// </summary>
        Success,      // 0
        Exception     // 1
    }
}
