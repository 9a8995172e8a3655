/*
 * Contract for the object that drives the wizard. It owns the registered pages and their content,
 * reports button states and the Next caption, and handles Next, Back and close clicks. It also
 * raises events when the page, chapter, company or migration path changes. Pages reach it through
 * their Handler property.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public interface IWizardHandler
    {
        event WizardPageOnUpdateDelegate Update;
        event WizardPageOnValidateDelegate Validate;
        event WizardPageOnPageMovedDelegate PageMoved;
        event WizardPageOnChapterMoved ChapterMoved;
        event WizardPageOnCompanySelected CompanySelected;
        event WizardPageOnMigrationPathChanged MigrationPathChanged;
        event WizardPageOnPageSetLoaded PageSetLoaded;

        string GetNextButtonText();
        bool Finished();

        ButtonState NextButtonEnabled();
        ButtonState BackButtonEnabled();
        ButtonState CancelButtonEnabled();

        void OnNextClick();
        void OnBackClick();
        void OnValidate(IWizardPage page, ValidInfoEventArgs vi);
        void RaiseCompanySelected(string companyName);
        bool OnCloseClick();
        /// <summary>
        /// Takes the same two names that MigrationPathEventArgs carries to MigrationPathChanged
        /// handlers.
        /// </summary>
        void RaiseMigrationPathChanged(string sourceName, string targetName);
        void RaiseUpdate();
        /// <summary>
        /// The branching strategy is optional and defaults to null, so a page can be added without
        /// one.
        /// </summary>
        void AddPage(Chapters chapter, IWizardPage newPage, string key, IBranchingStrategy branch = null);
        void RemovePage(string pageNameToRemove);
        IWizardPage GetPage(string pageName);
        void FillPageContainer(Panel panel);
        void SetWizardPage(string newPage);
        IPageContent GetContent(string pageName);
        IPageContentHandler Contents { get; }
        List<string> GetChapters();
        void LoadPageSet();
        void ClearPageSet();
        void UpdateButtons();       
        void OnFormClosing(object sender, FormClosingEventArgs e);
        /// <summary>
        /// The login page reads CompanyName both to fill its label and to open the company.
        /// </summary>
        string CompanyName { get; set; }
        string CurrentPageName { get; set; }
        string CurrentChapter { get; }
        string PageTitle { get; }
        string SourceName { get;}
        string TargetName { get;}
    }
}
