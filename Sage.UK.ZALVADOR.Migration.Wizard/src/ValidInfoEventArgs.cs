/*
 * Event arguments carrying a single valid flag, given in the constructor.
 */
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
	public class ValidInfoEventArgs : EventArgs
	{
		public bool valid { get; set; }

        public ValidInfoEventArgs(bool valid)
        {
            this.valid = valid;
        }
    }
}
