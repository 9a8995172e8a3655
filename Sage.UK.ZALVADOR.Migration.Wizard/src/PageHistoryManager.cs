/*
 * Keeps a stack of visited wizard pages so the wizard can go back in last-in, first-out order.
 * Only pages marked IncludeInHistory are recorded, and asking for a previous page when the stack
 * is empty gives a NullPage.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class PageHistoryManager
    {
        private Stack<IWizardPage> PreviousPages { get; set; }

        public bool IsEmpty
        {
            get { return PreviousPages.Count == 0; }
        }

        public PageHistoryManager()
        {
            PreviousPages = new Stack<IWizardPage>();
        }

        public void AddPage(IWizardPage page)
        {
            if(page.IncludeInHistory) PreviousPages.Push(page);
        }

        /// <summary>
        /// Reading this property pops the page, so each read moves one step further back. Read it
        /// only once per back navigation.
        /// </summary>
        public IWizardPage PreviousPage
        {
            get
            {
                if (!IsEmpty) return PreviousPages.Pop();
                var ret = new NullPage();
                return ret;
            }
        }
    }
}
