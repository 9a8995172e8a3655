/*
 * Internal enum, since no access modifier is given; no member is 0, and the values jump from 3 to
 * 9.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
     enum eStatusEventID
        {
        Info = 1,
        Warn = 2,
        Error = 3,
        Debug = 9
        }
    }
