/*
 * Event arguments that carry one WizardHandler, set by the constructor, to subscribers.
 */
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
	public class SelectInListEventArgs : EventArgs
	{
		public WizardHandler handler { get; set; }

        public SelectInListEventArgs(WizardHandler handler)
        {
            this.handler = handler;
        }
    }
}
