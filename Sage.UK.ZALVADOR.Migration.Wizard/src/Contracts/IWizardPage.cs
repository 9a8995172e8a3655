/*
 * Defines the contract every wizard page implements, plus the delegates a page uses to raise
 * validation and navigation requests: to a named page, forward, or back.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public delegate void WizardPageGotoPageDelegate(string nextPage);

    public delegate void WizardPageGotoNextDelegate();
    public delegate void WizardPageGotoBackDelegate();

    public delegate void WizardPageOnValidateDelegate(IWizardPage page, ValidInfoEventArgs vi);

    public interface IWizardPage
    {
        ButtonState NextButtonEnabled { get; }
        ButtonState BackButtonEnabled { get; }
        ButtonState CancelButtonEnabled { get; }
        string PageTitle { get; }
        string PageName { get; set; }
        string NextButtonCaption { get; set; }
        bool Finished { get; }
        /// <summary>
        /// UserNameAndPasswordPage sets this to false when it skips itself after opening the
        /// company with empty credentials.
        /// </summary>
        bool IncludeInHistory { get; }

        IWizardHandler Handler
        {
            get;
            set;
        }

        /// <summary>
        /// The login page returns false from this when opening the company returns false or throws.
        /// </summary>
        bool OnNextClick();
        bool OnBackClick();
        bool OnCloseClick();

        void OnPageBegin();

        void OnPageEnd();

        void Initialize(string key, IWizardHandler handler, IPluginManager manager);
        void OnFormClosing(object sender, FormClosingEventArgs e);

        event WizardPageOnValidateDelegate Validate;
        event WizardPageGotoPageDelegate GotoPage;
        event WizardPageGotoNextDelegate GotoNext;
        event WizardPageGotoBackDelegate GotoBack;
      
        IPageContent GetContent();

    }
}
