/*
 * Drives a set of wizard pages. A PageManager holds the pages and the navigation history, a
 * chapter handler supplies titles, and a content handler collects what each page reports. Next
 * asks the current page for consent, stores its content, records it in history and shows the next
 * page. Back deletes the previous page's content and shows that page again. SetWizardPage does
 * nothing until a panel has been supplied through FillPageContainer or Init. Most state changes
 * end by raising Update, so the host can refresh its buttons.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    ///     This class provides a strongly typed Wizard interface for the GUI and for external users to interact with.
    /// </summary>
    public class WizardHandler : IWizardHandler
    {
        /// <summary>
        /// Backing field, so that setting CompanyName raises Update.
        /// </summary>
        private string _companyName;

        private PageManager Pages { get; set; }

        private IPluginManager PluginManager { get; set; }

        private Panel PageContainer { get; set; }

        /// <summary>
        /// Every event here is raised only when it has subscribers.
        /// </summary>
        public event WizardPageOnUpdateDelegate Update;
        public event WizardPageOnValidateDelegate Validate;
        public event WizardPageOnPageSetLoaded PageSetLoaded;
        public event WizardPageOnPageMovedDelegate PageMoved;
        public event WizardPageOnChapterMoved ChapterMoved;
        public event WizardPageOnCompanySelected CompanySelected;
        public event WizardPageOnMigrationPathChanged MigrationPathChanged;

        public string CompanyName
        {
            get { return _companyName; }
            set
            {
                _companyName = value;
                
                if (Update != null)
                    Update(this);
            }
        }

        public string CurrentPageName { get; set; }

        public IPageContentHandler Contents { get; private set; }

        private IChapterHandler Chapters { get; set; }

        public WizardHandler(IPluginManager pluginManager)
        {
            PluginManager = pluginManager;
            // Whenever the plugins change, MigrationPathChanged is raised with the current short
            // names.
            PluginManager.PluginsChanged += OnPluginsChanged;
            Pages = new PageManager(this, pluginManager);
            Chapters = new ChapterHandler();
            Contents = new PageContentHandler();
            RaisePageSetLoaded();
        }

        /// <summary>
        /// Call if you do not know the contents or panel at construction time.
        /// </summary>
        /// <param name="contents">PageContentHandler - a list of name:value pairs used to populate the display.</param>
        /// <param name="panelControl">Panel - the panel on which the Wizard pages will be displayed.</param>
        public void Init(PageContentHandler contents = null, Panel panelControl = null)
        {
            // Chapters and contents are replaced, but the pages and the current page are kept. A
            // null panel keeps the panel already set.
            Chapters = new ChapterHandler();
            Contents = contents ?? new PageContentHandler();

            if (panelControl != null)
                PageContainer = panelControl;

            RaisePageSetLoaded();
        }

        private void OnPluginsChanged(object source)
        {
            RaiseMigrationPathChanged(SourceName, TargetName);
        }

        private IWizardPage CurrentPage
        {
            get { return Pages.CurrentPage; }
        }

        public string TargetName
        {
            get
            {
                // With no target chosen, the name is an empty string rather than null.
                if (PluginManager.Target != null)
                    return PluginManager.Target.Properties.PluginShortName;
                return string.Empty;
            }
        }

        public string SourceName
        {
            get
            {
                if (PluginManager.Source != null)
                    return PluginManager.Source.Properties.PluginShortName;
                return string.Empty;
            }
        }

        public string GetNextButtonText()
        {
            return CurrentPage.NextButtonCaption;
        }

        public string PageTitle
        {
            get { return CurrentPage.PageTitle; }
        }

        public string CurrentChapter
        {
            get { return Chapters.GetTitle(Pages.PageChapters[Pages.CurrentPageKey]); }
        }

        public bool Finished()
        {
            return CurrentPage.Finished;
        }

        public ButtonState NextButtonEnabled()
        {
            return CurrentPage.NextButtonEnabled;
        }

        public ButtonState BackButtonEnabled()
        {
            // With no history, as on the first page, Back is hidden whatever the page itself
            // reports.
            if (Pages.PageHistory.IsEmpty)
                return ButtonState.Hidden;
            
            return CurrentPage.BackButtonEnabled;
        }

        public ButtonState CancelButtonEnabled()
        {
            return CurrentPage.CancelButtonEnabled;
        }

        private void MoveToPage(string nextPage = "")
        {
            // The current page goes onto the history and its content is stored before switching. A
            // blank nextPage means the PageManager's next page is used.
            Pages.PageHistory.AddPage(CurrentPage);
            Contents.AddContent(CurrentPage.GetContent());
            if (nextPage.IsBlank())
                nextPage = Pages.NextPage().PageName;

            SetWizardPage(nextPage);
        }

        public void OnNextClick()
        {
            // Navigation proceeds only when the page's own handler returns true.
            if (CurrentPage.OnNextClick())
            {
                Contents.AddContent(CurrentPage.GetContent());
                MoveToPage(Pages.NextPage().PageName);
            }
        }

        public void OnBackClick()
        {
            if (CurrentPage.OnBackClick())
            {
                // Back with an empty history leaves everything as it is.
                if (Pages.PageHistory.IsEmpty)
                {
                    return;
                }

                var previous = Pages.PageHistory.PreviousPage;
                // The previous page's content is deleted before that page is shown, and it is
                // added again when the user moves forward from it.
                Contents.DeleteContent(previous.GetContent());
                SetWizardPage(previous.PageName);
            }
        }

        public bool OnCloseClick()
        {
            return CurrentPage.OnCloseClick();
        }

        public void AddPage(Chapters chapter, IWizardPage page, string key, IBranchingStrategy branch = null)
        {
            // Wiring these events lets a page navigate by itself. Adding the same page twice
            // subscribes the handlers twice.
            page.Validate += OnValidate;
            page.GotoPage += OnGoPage;
            page.GotoNext += OnGoNext;
            page.GotoBack += OnGoBack;

            Pages.AddPage(chapter, page, key, branch);
        }

        public void RemovePage(string pageNameToRemove)
        {
            Pages.RemovePage(pageNameToRemove);
        }

        public void OnValidate(IWizardPage page, ValidInfoEventArgs vi)
        {
            if (Validate != null)
                Validate(page, vi);

            if (Update != null)
                Update(this);
        }

        private void OnGoPage(string nextPage)
        {
            MoveToPage(nextPage);
        }
        private void OnGoNext()
        {
            OnNextClick();
        }
        private void OnGoBack()
        {
            OnBackClick();
        }

        private void RaisePageSetLoaded()
        {
            // The early return also skips Update when PageSetLoaded has no subscribers;
            // RaisePageMoved and RaiseChapterMoved behave the same way.
            if (PageSetLoaded == null)
                return;

            PageSetLoaded(this, null);

            if (Update != null)
                Update(this);
        }
        private void RaisePageMoved(string oldPage, string newPage)
        {
            if (PageMoved == null)
                return;

            var p = new PageMovedEventArgs(oldPage, newPage);
            PageMoved(this, p);

            if (Update != null)
                Update(this);
        }
        private void RaiseChapterMoved(Chapters newChapter)
        {
            if (ChapterMoved == null)
                return;

            var p = new ChapterMovedEventArgs(Chapters.GetTitle(newChapter));
            ChapterMoved(this, p);

            if (Update != null)
                Update(this);
        }
        public void RaiseCompanySelected(string companyName)
        {
            // The CompanyName setter already raises Update, so Update fires twice before
            // CompanySelected.
            CompanyName = companyName;

            if (Update != null)
                Update(this);

            if (CompanySelected == null)
                return;

            var companySelectedEventArgs = new CompanySelectedEventArgs(companyName);
            CompanySelected(this, companySelectedEventArgs);
        }
        public void RaiseMigrationPathChanged(string sourceName, string targetName)
        {
            // Update fires even when MigrationPathChanged has no subscribers.
            if (Update != null)
                Update(this);

            if (MigrationPathChanged == null)
                return;

            var migrationPathEventArgs = new MigrationPathEventArgs(sourceName, targetName);
            MigrationPathChanged(this, migrationPathEventArgs);
        }

        public void RaiseUpdate()
        {
            if (Update != null)
                Update(this);
        }

        public IWizardPage GetPage(string pageName)
        {
            // Blank or unknown names return a NullPage instead of null, so callers such as
            // GetContent can call through it.
            if (!pageName.IsBlank() && Pages.PageExists(pageName))
                return Pages.PageNodes[pageName];
            var wizardPage = new NullPage();
            return wizardPage;
        }

        public void FillPageContainer(Panel panel)
        {
            if (panel == null)
                return;

            PageContainer = panel;

            // Existing controls are removed, and only pages that are MigrationPage controls are
            // added.
            panel.Controls.Clear();

            foreach (var page in Pages.PageNodes.Values.OfType<MigrationPage>())
            {
                panel.Controls.Add(page);
            }
        }

        /// <summary>
        ///     Sets the current page in the container.
        /// </summary>
        /// <param name="newPageKey">A string holding the new page key</param>
        public void SetWizardPage(string newPageKey)
        {
            if (PageContainer == null)
                return;

            // Every control in the container is cast to MigrationPage, so any other control type
            // throws here. Only the page whose name matches becomes visible.
            foreach (MigrationPage page in PageContainer.Controls)
                page.Visible = page.PageName == newPageKey;

            // The old page's end hook runs before the current page changes. Update then fires, and
            // the new page's begin hook runs last.
            CurrentPage.OnPageEnd();
            Pages.SetCurrentPage(newPageKey);

            if (Update != null)
                Update(this);

            CurrentPage.OnPageBegin();
        }

        public IPageContent GetContent(string pageName)
        {
            return GetPage(pageName).GetContent();
        }

        public List<string> GetChapters()
        {
            return Chapters.GetTitles();
        }

        public void LoadPageSet()
        {
            Pages.ClearPageSet();
            Pages.LoadPageSet(PluginManager.Converter.PageSet);

            // The converter shares this contents instance, so it sees what the pages store.
            PluginManager.Converter.Contents = Contents;

            RaisePageSetLoaded();
        }

        public void ClearPageSet()
        {
            Pages.RemovePageSet();
        }

        public void UpdateButtons()
        {
            if (Update != null)
                Update(this);
        }

        public void OnFormClosing(object sender, FormClosingEventArgs e)
        {
            // The page may cancel the close by setting e.Cancel. Only an uncancelled close
            // notifies the converter's source and target plugins, and only those that exist.
            CurrentPage.OnFormClosing(sender, e);

            if (e.Cancel)
                return;

            if ((PluginManager.Converter != null) && (PluginManager.Converter.Source != null))
                PluginManager.Converter.Source.OnFormClosing();

            if ((PluginManager.Converter != null) && (PluginManager.Converter.Target != null))
                PluginManager.Converter.Target.OnFormClosing();
        }
    }
}
