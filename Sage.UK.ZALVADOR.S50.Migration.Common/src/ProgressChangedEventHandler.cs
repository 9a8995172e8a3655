/*
 * Handler signature for progress changes; ComVisible(false) keeps it out of the COM type export.
 */
using System.Runtime.InteropServices;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    [ComVisible(false)]
    public delegate void ProgressChangedEventHandler(object sender, ProgressChangedEventArgs e);
    }
