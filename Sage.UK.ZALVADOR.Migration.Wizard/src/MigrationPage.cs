/*
 * Serves as the base class for wizard pages. It holds the values the wizard reads to set up a
 * page: title, Next caption, button states and history flag. Initialize passes in the page key,
 * the wizard handler and the plugin manager, and it must run before the handler or manager is
 * used. Subclasses override the virtual hooks. They ask the wizard to navigate or validate through
 * GoPage, GoNext, GoBack and OnValidate, which raise the matching events and do nothing when no
 * handler is attached. Once Finished is true, the Back and Cancel getters return Hidden whatever
 * values were stored.
 */
using System.ComponentModel;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class MigrationPage : LocalizedUserControl, IWizardPage
    {
        /// <summary>
        /// Backing field for Back; it keeps its value while Finished hides the button.
        /// </summary>
        private ButtonState _backButtonEnabled;

        /// <summary>
        /// Backing field for Cancel; it keeps its value while Finished hides the button.
        /// </summary>
        private ButtonState _cancelButtonEnabled;

        private IContainer components;

        #region - Events -

        /// <summary>
        /// Raised by OnValidate with this page as the sender.
        /// </summary>
        public event WizardPageOnValidateDelegate Validate;
        public event WizardPageGotoPageDelegate GotoPage;
        public event WizardPageGotoNextDelegate GotoNext;
        public event WizardPageGotoBackDelegate GotoBack;

        #endregion - Events -

        #region - Init Methods -

        #region - Properties -   

        /// <summary>
        /// Defaults to a resource-key style caption set in the constructor; FinalPage replaces it
        /// with a close caption.
        /// </summary>
        public string NextButtonCaption { get; set; }

        public string PageName { get; set; }

        public string PageTitle { get; protected set; }

        /// <summary>
        /// When true, it overrides the stored Back and Cancel states in their getters.
        /// </summary>
        public bool Finished { get; protected set; }        

        /// <summary>
        /// State of the "Next" button. The wizard sets the button based on what kind of page is present.
        /// </summary>
        public ButtonState NextButtonEnabled { get; protected set; }

        /// <summary>
        /// Starts true in the constructor; subclasses can clear it through the protected setter.
        /// </summary>
        public bool IncludeInHistory { get; protected set; }

        #endregion - Properties -

        #region - Init -

        /// <summary>
        /// Handler must be set here before OnFormClosing runs, because that method calls it without
        /// a null check.
        /// </summary>
        public void Initialize(string key, IWizardHandler handler, IPluginManager manager)
        {
            PageName = key;
            Handler = handler;
            PluginManager = manager;
        }

        #endregion - Init -

        #endregion

        public MigrationPage()
        {
            this.InitializeComponent();
            // The base constructor runs before a subclass constructor, so subclasses such as
            // NullPage can overwrite these Enabled states afterwards.
            this.EnableAllButtons();
            this.IncludeInHistory = true;
            this.NextButtonCaption = "#Button_Next#";
        }

        #region - Properties -

        public IWizardHandler Handler { get; set; }        

        /// <summary>
        /// State of the "Back" button. The wizard sets the button based on what kind of page is present.
        /// </summary>
        public ButtonState BackButtonEnabled
        {
            // Finished takes priority, so a finished page always reports Hidden here.
            get { return this.Finished ? ButtonState.Hidden : this._backButtonEnabled; }
            protected set { this._backButtonEnabled = value; }
        }

        /// <summary>
        /// State of the "Cancel" button. The wizard sets the button based on what kind of page is present.
        /// </summary>
        public ButtonState CancelButtonEnabled
        {
            get { return this.Finished ? ButtonState.Hidden : this._cancelButtonEnabled; }
            protected set { this._cancelButtonEnabled = value; }
        }

        /// <summary>
        /// Stays null until Initialize; FinalPage.OnPageBegin checks for that.
        /// </summary>
        protected IPluginManager PluginManager { get; set; }

        protected CultureInfo Culture
        {
            // Read again on each access, so it follows any later change to the thread's UI
            // culture.
            get { return Thread.CurrentThread.CurrentUICulture; }
        }
        #endregion

        #region - Events -

        /// <summary>
        /// The default hooks return true so that navigation and closing go ahead.
        /// </summary>
        public virtual bool OnNextClick() { return true; }

        public virtual bool OnBackClick() { return true; }

        public virtual bool OnCloseClick() { return true; }

        public virtual void OnPageBegin() { }

        public virtual void OnPageEnd() { }

        protected virtual void OnValidate(ValidInfoEventArgs e)
        {
            if (Validate != null)
                Validate(this, e);
        }

        protected virtual void GoPage(string nextPage)
        {
            if (GotoPage != null)
                GotoPage(nextPage);
        }

        protected virtual void GoNext()
        {
            if (GotoNext != null)
                GotoNext();
        }

        protected virtual void GoBack()
        {
            if (GotoBack != null)
                GotoBack();
        }

        #endregion

        /// <summary>
        /// Returns null unless a subclass supplies content.
        /// </summary>
        public virtual IPageContent GetContent()
        {
            return null;
        }

        protected void EnableAllButtons()
        {
            this.NextButtonEnabled = ButtonState.Enabled;
            this.BackButtonEnabled = ButtonState.Enabled;
            this.CancelButtonEnabled = ButtonState.Enabled;
        }

        /// <summary>
        /// The setters store these values, but the Back and Cancel getters still return Hidden once
        /// Finished is true.
        /// </summary>
        protected void DisableAllButtons()
        {
            this.NextButtonEnabled = ButtonState.Disabled;
            this.BackButtonEnabled = ButtonState.Disabled;
            this.CancelButtonEnabled = ButtonState.Disabled;
        }

        #region - Form Events -

        /// <summary>
        /// Once Handler.Finished() returns true, e.Cancel is left unchanged.
        /// </summary>
        public virtual void OnFormClosing(object sender, FormClosingEventArgs e)
        {
            if (!Handler.Finished())
            {
                // Any answer but Yes cancels the close; once the wizard reports finished the form closes
                // without asking.
                e.Cancel = MessageBox.Show(ResourceUtil.GetString("ConfirmExit_Msg"),
                                           ResourceUtil.GetString("ConfirmExit_Caption"),
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) != DialogResult.Yes;
            }
        }

        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // MigrationPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "MigrationPage";
            this.Size = new System.Drawing.Size(777, 354);
            this.ResumeLayout(false);

        }
    }
}
