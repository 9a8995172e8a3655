using System.Collections.Generic;
using System.Collections.ObjectModel;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// Base of a converter's page set: pages are registered by key in the order the wizard shows
    /// them, and handed to the wizard as PageInfo values.
    /// </summary>
    public class PageSet
    {
        /// <summary>
        /// Entries are only ever added, never removed, so enumeration keeps the order of AddPage,
        /// which the wizard's default branches follow.
        /// </summary>
        private readonly Dictionary<string, object> _pages = new Dictionary<string, object>();

        /// <summary>
        /// A key already registered throws, as the wizard's own AddPage does.
        /// </summary>
        protected void AddPage(Chapters chapter, IWizardPage page, string key, IBranchingStrategy branch = null)
        {
            _pages.Add(key, new PageInfo { Chapter = chapter, Page = page, Branch = branch });
        }

        public ReadOnlyDictionary<string, object> Pages()
        {
            return new ReadOnlyDictionary<string, object>(_pages);
        }
    }
}
