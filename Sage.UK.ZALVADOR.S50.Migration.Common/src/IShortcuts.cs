/*
 * Declares AllShotcuts, taking a pathDocLib string and returning a Boolean, and a settable
 * WarningGiven flag.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IShortcuts
        {
        Boolean AllShotcuts(String pathDocLib);
        Boolean WarningGiven { get; set; } 
        }
}
