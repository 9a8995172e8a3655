using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Sent when a progress run ends, with its overall success flag.
    /// </summary>
    public class ProgressFinishedEventArgs : EventArgs
    {
        public ProgressFinishedEventArgs(bool result)
        {
            Result = result;
        }

        public bool Result { get; private set; }
    }
}
