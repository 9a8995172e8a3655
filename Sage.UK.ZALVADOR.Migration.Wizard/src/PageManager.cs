/*
 * Holds the wizard's pages by string key, with a chapter and an optional branching strategy for
 * each key, and tracks which key is current. Pages added in sequence are chained by default:
 * adding a page gives the previously added page a DefaultNextPageStrategy to the new key, unless
 * that page already has a non-default branch. NextPage follows the current key's branch,
 * PreviousPage reads the history, and NullPage stands in when there is no page. Every stored page
 * has its events forwarded to the IWizardHandler. The Welcome page is added in the constructor and
 * is kept by RemovePageSet.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    internal class PageManager
    {
        /// <summary>
        /// Key of the page the constructor adds; RemovePageSet keeps this page.
        /// </summary>
        private const string WelcomeKey = "Welcome";
        public Dictionary<string, IBranchingStrategy> PageBranches { get; set; }
        public Dictionary<string, Chapters> PageChapters { get; set; }
        public Dictionary<string, IWizardPage> PageNodes { get; set; }
        public PageHistoryManager PageHistory { get; set; }
        public string CurrentPageKey { get; private set; }
        /// <summary>
        /// The most recently added or kept key; the next page added is linked from it by default.
        /// </summary>
        private string LastKeyAdded { get; set; }
        private IWizardHandler Wizard { get; set; }

        private IPluginManager PluginManager { get; set; }

        public PageManager(IWizardHandler wizard, IPluginManager pluginManager)
        {
            PageHistory = new PageHistoryManager();
            PageChapters = new Dictionary<string, Chapters>();
            PageBranches = new Dictionary<string, IBranchingStrategy>();
            PageNodes = new Dictionary<string, IWizardPage>();
            PluginManager = pluginManager;
            Wizard = wizard;
            AddPage(Chapters.Welcome, new WelcomePage(), WelcomeKey);
        }

        public bool PageExists(string pageKey)
        {
            return PageNodes.ContainsKey(pageKey);
        }

        /// <summary>
        /// CreateBranch must run before UpdateKeyCache, so that the default link goes from the
        /// previous key to this one. For example, after Welcome, adding "A" gives Welcome a
        /// DefaultNextPageStrategy("A") and makes "A" the last key. A duplicate key makes
        /// Dictionary.Add throw.
        /// </summary>
        public void AddPage(Chapters chapter, IWizardPage newPage, string key, IBranchingStrategy branch = null)
        {
            newPage.Initialize(key, Wizard, PluginManager);
            HookUpEventHandlers(newPage);
            PageNodes.Add(key, newPage);
            PageChapters.Add(key, chapter);

            CreateBranch(key, branch);
            UpdateKeyCache(key);
        }

        /// <summary>
        /// Only PageInfo values whose key is not yet stored are added, so loading the same set
        /// again adds nothing. Pages are chained in the order the dictionary enumerates them.
        /// </summary>
        public void LoadPageSet(IReadOnlyDictionary<string, object> pages)
        {
            foreach (var page in pages)
            {
                if (page.Value is PageInfo pageInfo && !PageExists(page.Key))
                {
                    AddPage(pageInfo.Chapter, pageInfo.Page, page.Key, pageInfo.Branch);
                }
            }
        }

        public void RemovePageSet()
        {
            // The keys are copied first because RemovePage changes PageNodes inside the loop.
            var keys = PageNodes.Keys.ToList();

            foreach (var key in keys)
            {
                // Welcome stays, but its outgoing branch is dropped and it becomes the last key
                // again, so the next set loaded is chained from Welcome.
                if (key.Equals(WelcomeKey))
                {
                    if (PageBranches.ContainsKey(key))
                    {
                        PageBranches.Remove(key);
                    }
                    UpdateKeyCache(key);
                    continue;
                }                
                RemovePage(key);
            }
        }

        public void ClearPageSet()
        {
            RemovePageSet();
        }

        public void RemovePage(string key)
        {
            UnhookEventHandlers(PageNodes[key]);
            if (PageNodes.ContainsKey(key))
            {
                PageNodes.Remove(key);
            }

            if (PageBranches.ContainsKey(key))
            {
                PageBranches.Remove(key);
            }

            if (PageChapters.ContainsKey(key))
            {
                PageChapters.Remove(key);
            }
        }

        /// <summary>
        /// For example, if the current key "A" holds DefaultNextPageStrategy("B"), this returns
        /// PageNodes["B"]; the target key must be stored.
        /// </summary>
        public IWizardPage NextPage()
        {
            if (!PageBranches.ContainsKey(CurrentPageKey))
            {
                // exit condition welcome has no branch, finish has and empty branch
                return new NullPage();
            }

            if (PageBranches[CurrentPageKey] == null)
            {
                return new NullPage();
            }

            return PageNodes[PageBranches[CurrentPageKey].NextPage];
        }

        /// <summary>
        /// Returns NullPage when the history is empty.
        /// </summary>
        public IWizardPage PreviousPage()
        {
            if (!PageHistory.IsEmpty)
            {
                return PageHistory.PreviousPage;
            }

            return new NullPage();
        }

        /// <summary>
        /// The indexer replaces any existing branch, whereas CreateBranch uses Add, which throws if
        /// the key already has one.
        /// </summary>
        public void SetBranchingStategy(string key, IBranchingStrategy branch)
        {
            PageBranches[key] = branch;
        }

        /// <summary>
        /// A null key or a null stored page gives NullPage; a key that is not stored throws.
        /// </summary>
        public IWizardPage CurrentPage => CurrentPageKey != null ? PageNodes[CurrentPageKey] ?? new NullPage() : new NullPage();

        public Chapters CurrentChapter => PageChapters[CurrentPageKey];

        // used when going back
        public void SetCurrentPage(string pageKey)
        {
            CurrentPageKey = pageKey;
        }

        private void CreateBranch(string pageKey, IBranchingStrategy branch)
        {
            CreateDefaultBranchToPreviousPage(pageKey);

            if (branch != null)
            {
                PageBranches.Add(pageKey, branch);
            }
        }

        /// <summary>
        /// There are four cases: the first page gets no link; no link is made when both keys
        /// already have branches; a custom branch on the last key is kept; otherwise the last key
        /// is pointed at pageKey.
        /// </summary>
        private void CreateDefaultBranchToPreviousPage(string pageKey)
        {
            if (LastKeyAdded.IsBlank())
            {
                // nothing to do, LastKey is the first page
                return;
            }

            if (PageBranches.ContainsKey(pageKey) && PageBranches.ContainsKey(LastKeyAdded))
            {
                // Branches are always unique they cant come from multiple branch nodes
                return;
            }

            if (PageBranches.ContainsKey(LastKeyAdded) && PageBranches[LastKeyAdded] as DefaultNextPageStrategy == null)
            {
                //not overriting a non default branch
                return;
            }

            PageBranches[LastKeyAdded] = new DefaultNextPageStrategy(pageKey);
        }

        private void UpdateKeyCache(string key)
        {
            LastKeyAdded = key;

            // The count is 1 right after the constructor stores Welcome, so Welcome becomes the
            // starting current page.
            if (PageNodes.Count == 1)
            {
                // first key, so set it
                CurrentPageKey = key;
            }
        }

        private void HookUpEventHandlers(IWizardPage page)
        {
            page.Validate += OnValidate;
            page.GotoPage += OnGoPage;
            page.GotoNext += OnGoNext;
            page.GotoBack += OnGoBack;
        }

        /// <summary>
        /// Mirrors HookUpEventHandlers so that a removed page no longer reaches the wizard.
        /// </summary>
        private void UnhookEventHandlers(IWizardPage page)
        {
            page.Validate -= OnValidate;
            page.GotoPage -= OnGoPage;
            page.GotoNext -= OnGoNext;
            page.GotoBack -= OnGoBack;
        }
        // tunnell through to Wizard
        private void OnGoBack() => Wizard.OnBackClick();
        private void OnGoNext() => Wizard.OnNextClick();

        private void OnGoPage(string nextpage) => Wizard.SetWizardPage(nextpage);

        /// <summary>
        /// The page is validated through the wizard first, and then the wizard's buttons are
        /// updated.
        /// </summary>
        private void OnValidate(IWizardPage page, ValidInfoEventArgs vi)
        {
            Wizard.OnValidate(page, vi);
            Wizard.UpdateButtons();
        }
    }
}
