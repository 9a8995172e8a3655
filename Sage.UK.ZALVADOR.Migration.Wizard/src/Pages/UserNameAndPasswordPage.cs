/*
 * Login page of the wizard. On entry it clears both fields and tries to open the chosen company
 * with empty credentials; if that succeeds, it drops itself from history and moves on. Otherwise
 * the user types a name and password, and Next opens the company with them through the plugin
 * manager's source. Any exception message appears in the toast, and both fields are flagged.
 * Typing in a field clears its flag, and the toast hides once neither field is flagged.
 */
using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.OpenSourceCompany;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Pages
{
    public partial class UserNameAndPasswordPage : MigrationPage
    {
        public UserNameAndPasswordPage()
        {
            InitializeComponent();
            PageTitle = "Log into Your Company";
        }

        public override void OnPageBegin()
        {
            // Clearing first matters: the skip check below reads the text fields, so it runs with
            // an empty user name and password.
            ClearPage();
            lblCompanyName.Text = !string.IsNullOrEmpty(Handler.CompanyName) ? Handler.CompanyName : string.Empty;
            if (CanSkipThisPage())
            {
                IncludeInHistory = false;
                GoNext();
            }
            
            txtUserName.Visible = true;
            txtPassword.Visible = true;
            txtUserName.Focus();
        }

        private bool CanSkipThisPage()
        {
            // Any exception is taken as "cannot skip" and shows no error, unlike the Next path.
            try
            {
                return LoadCompany();
            }
            catch 
            {
                return false;
            }
        }

        public override bool OnNextClick()
        {
            return ValidateLoginDetails();
        }

        private bool ValidateLoginDetails()
        {
            // Only an exception shows the toast; a false result from LoadCompany is returned as
            // is, with no message.
            try
            {
                return LoadCompany();
            }
            catch (Exception ex)
            {
                return ShowErrorPanel(ex.Message);
            }
        }

        private bool LoadCompany()
        {
            string companyFileName = ReadCompanyFileName(Handler);
            IOpenSourceCompany company = new OpenPasswordedCompany(Handler.CompanyName, companyFileName, GetUserName(), GetPassword());
            return PluginManager.Source.LoadCompany(company);
        }

        private bool ShowErrorPanel(string message)
        {
            messageToast.Message = message;
            messageToast.Visible = true;
            txtUserName.InputHasError = true;
            txtPassword.InputHasError = true;
            return false;
        }

        private void ClearPage()
        {
            txtUserName.Visible = false;
            txtPassword.Visible = false;
            txtUserName.Text = string.Empty;
            txtPassword.Text = string.Empty;

            txtUserName.InputHasError = false;
            txtPassword.InputHasError = false;
            messageToast.Visible = false;
        }

        private string ReadCompanyFileName(IWizardHandler wizardHandler)
        {
            // Reads what the company selection page stored under its key; anything other than a
            // SelectCompanyModel, including null, gives an empty path.
            return wizardHandler.Contents.PageContent("S50CompanySelectionPage") is SelectCompanyModel selectCompanyModel ?
                selectCompanyModel.CompanyPath : string.Empty;
        }

        private string GetUserName()
        {
            return txtUserName.Text.Trim();
        }

        private string GetPassword()
        {
            // Trimmed like the user name, so leading or trailing spaces in a typed password are
            // not sent.
            return txtPassword.Text.Trim();
        }

        private void txtUserName_Enter(object sender, EventArgs e)
        {
            txtUserName.SelectText();
        }

        private void txtPassword_Enter(object sender, EventArgs e)
        {
            txtPassword.SelectText();
        }

        private void txtPassword_TextKeyDown(object sender, KeyEventArgs e)
        {
            txtPassword.InputHasError = false;
            // After a failed attempt the toast stays until both fields have been edited.
            if (!txtUserName.InputHasError)
            {
                messageToast.Visible = false;
            }
        }

        private void txtUserName_TextKeyDown(object sender, KeyEventArgs e)
        {
            txtUserName.InputHasError = false;
            if (!txtPassword.InputHasError)
            {
                messageToast.Visible = false;
            }
        }
    }
}
