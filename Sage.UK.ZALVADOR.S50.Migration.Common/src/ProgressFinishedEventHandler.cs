/*
 * Handler signature for progress finishing; ComVisible(false) keeps it out of the COM type export.
 */
using System.Runtime.InteropServices;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    [ComVisible(false)]
    public delegate void ProgressFinishedEventHandler(object sender, ProgressFinishedEventArgs e);
    }
