/*
 * A wizard page that checks Sage 50 Canada login details for the company picked on the
 * company-selection page before the wizard moves on. OnPageBegin takes the source plugin, calls
 * its LoadCompany with null, and resets the user name, password and error state. It then splits
 * the stored company path into a folder label and a file-name label. OnNextClick joins those
 * labels back into a path and opens a database connection with the typed credentials. It then runs
 * a scalar query to confirm the user has full access, and each failed step shows the toast and
 * flags both text boxes.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// Sage 50 canada Company login Page 
    /// </summary>
    public class S50CACompanyLoginPage : MigrationPage
    {
        #region "Fields"
        /// <summary>
        /// Set from PluginManager.Source each time the page begins and set to null when the user
        /// goes back.
        /// </summary>
        private ISourcePlugin _exportPlugin;
        #endregion

        #region "Controls"
        private IContainer components;
        private Label lblInstruction;
        private Label lblPath;
        private Label lblPathValue;
        private Label lblUserName;
        private Label lblPassword;
        private MessageToast messageToast;
        private WarningTextBoxControl txtUserName;
        private WarningTextBoxControl txtPassword;
        private Label lblFileNameValue;
        private Label lblFileName;
        #endregion

        /// <summary>
        /// Sage 50 canada Company login  Page 
        /// </summary>
        public S50CACompanyLoginPage()
            : base()
        {
            InitializeComponent();

            PageName = "S50CACompanyLoginPage";
            PageTitle = "#CompanyLoginPage_PageTitle#";
        }

        /// <summary>
        /// Override to on Page begin method
        /// </summary>
        public override void OnPageBegin()
        {
            _exportPlugin = PluginManager.Source;

            _exportPlugin.LoadCompany(null);

            // Only an empty box is filled, so a name already typed is kept when the user leaves
            // this page and comes back to it.
            if ( string.IsNullOrEmpty( txtUserName.Text ) )
            {
                txtUserName.Text = "sysadmin";
            }

            // The password is cleared on every entry to the page, so it must be typed again each
            // time.
            txtPassword.Text = null;
            messageToast.Visible = false;
            txtUserName.InputHasError = false;
            txtPassword.InputHasError = false;

            // The content must be a SelectCompanyModel, because the "as" cast gives null for any
            // other type and the CompanyPath reads below would then throw.
            IPageContent model = Handler.GetContent( S50PageName.PAGE_COMPANY_SELECTION );
            // For example, "C:\Data\acme.SAI" becomes the folder "C:\Data" here and the file name
            // "acme.SAI" on the next line.
            lblPathValue.Text = System.IO.Path.GetDirectoryName( (( model as SelectCompanyModel ).CompanyPath ));
            lblFileNameValue.Text = System.IO.Path.GetFileName( (( model as SelectCompanyModel ).CompanyPath) );
        }

        /// <summary>
        /// overriden Get content method.
        /// </summary>
        /// <returns>instance of the model containing content.</returns>
        public override IPageContent GetContent()
        {
            return null;
        }

        /// <summary>
        /// Overriden next click method to open the company and check the user's access rights
        /// </summary>
        /// <returns> returns true if the company opened and the user has full access</returns>
        public override bool OnNextClick()
        {
            DatabaseUtil sqlUtility = new DatabaseUtil();

            // The folder is empty when the stored path had no directory part, such as a bare
            // "acme.SAI".
            if ( string.IsNullOrEmpty( lblPathValue.Text ) )
            {
                throw new ArgumentException( "Invalid Sage 50 File name" );
            }

            // The path is rebuilt by joining the two labels with a backslash, which reverses the
            // split made in OnPageBegin.
            bool isComapnyOpen = sqlUtility.OpenConnectionAync( lblPathValue.Text +"\\" + lblFileNameValue.Text , txtUserName.Text , txtPassword.Text );

            // The message is always set, but the toast only shows when the connection failed.
            messageToast.Message = "#Message_FailedToConnectDatabase#";
            messageToast.Visible = !isComapnyOpen;
            txtUserName.InputHasError = !isComapnyOpen;
            txtPassword.InputHasError = !isComapnyOpen;
            if ( !isComapnyOpen )
            {
                return isComapnyOpen;
            }
            
            //Now check if user is a fullaccess 
            Query trustCheckCommand = new Query();
            // Backslashes and single quotes are doubled before the name goes into the query text
            // through string.Format, so O'Neil becomes O''Neil.
            string escapedUserName = txtUserName.Text.Replace( "\\", "\\\\" ).Replace( "'", "''" );
            trustCheckCommand.SqlQuery = string.Format( Utility.GetQueryStr( "S50_SCANNER_SQLSELECT_CHECK_FULLACC_USER" ) , escapedUserName );

            Object o = new DatabaseUtil().RunScalerQuery( trustCheckCommand );
            // A null result or a false value both count as not having full access.
            isComapnyOpen = (( o != null ) && Convert.ToBoolean( o ));
            messageToast.Message = "#Message_UserNotFullRights#";
            messageToast.Visible = !isComapnyOpen;
            txtUserName.InputHasError = !isComapnyOpen;
            txtPassword.InputHasError = !isComapnyOpen;
            
            return isComapnyOpen;
        }

        /// <summary>
        /// Override to Click Back button
        /// </summary>
        /// <returns>returns true to navigate to the privious page or false to stay on this</returns>
        public override bool OnBackClick()
        {
            // Dropped here and fetched again from PluginManager.Source in OnPageBegin.
            _exportPlugin = null;
            txtPassword.Text = null;
            return base.OnBackClick();
        }

        /// <summary>
        /// On Next Button Click
        /// </summary>
        protected override void GoNext()
        {
            base.GoNext();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose( bool disposing )
        {
            // Only the designer container is disposed here, and the base class handles the rest.
            if ( disposing && ( components != null ) )
            {
                components.Dispose();
            }
            base.Dispose( disposing );
        }

        /// <summary>
        /// Builds the page layout.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblInstruction = new Label();
            this.lblPath = new Label();
            this.lblPathValue = new Label();
            this.lblUserName = new Label();
            this.lblPassword = new Label();
            this.lblFileNameValue = new Label();
            this.lblFileName = new Label();
            this.txtPassword = new WarningTextBoxControl();
            this.txtUserName = new WarningTextBoxControl();
            this.messageToast = new MessageToast();
            this.SuspendLayout();
            // 
            // lblInstruction
            // 
            this.lblInstruction.Location = new Point( 15, 10 );
            this.lblInstruction.Name = "lblInstruction";
            this.lblInstruction.Size = new Size( 732, 34 );
            this.lblInstruction.TabIndex = 137;
            this.lblInstruction.Text = "#CompanyLoginPage_Intro#";
            // 
            // lblPath
            // 
            this.lblPath.AutoSize = true;
            this.lblPath.Location = new Point( 50, 80 );
            this.lblPath.Name = "lblPath";
            this.lblPath.Size = new Size( 176, 15 );
            this.lblPath.TabIndex = 138;
            this.lblPath.Text = "#CompanyLoginPage_FilePath#";
            // 
            // lblPathValue
            // 
            this.lblPathValue.AutoSize = true;
            this.lblPathValue.Location = new Point( 190, 80 );
            this.lblPathValue.Name = "lblPathValue";
            this.lblPathValue.Size = new Size( 0, 15 );
            this.lblPathValue.TabIndex = 139;
            // 
            // lblUserName
            // 
            this.lblUserName.AutoSize = true;
            this.lblUserName.Location = new Point( 50, 110 );
            this.lblUserName.Name = "lblUserName";
            this.lblUserName.Size = new Size( 189, 15 );
            this.lblUserName.TabIndex = 140;
            this.lblUserName.Text = "#CompanyLoginPage_UserName#";
            // 
            // lblPassword
            // 
            this.lblPassword.AutoSize = true;
            this.lblPassword.Location = new Point( 50, 140 );
            this.lblPassword.Name = "lblPassword";
            this.lblPassword.Size = new Size( 184, 15 );
            this.lblPassword.TabIndex = 141;
            this.lblPassword.Text = "#CompanyLoginPage_Password#";
            // 
            // lblFileNameValue
            // 
            this.lblFileNameValue.AutoSize = true;
            this.lblFileNameValue.Location = new Point( 190, 50 );
            this.lblFileNameValue.Name = "lblFileNameValue";
            this.lblFileNameValue.Size = new Size( 0, 15 );
            this.lblFileNameValue.TabIndex = 149;
            // 
            // lblFileName
            // 
            this.lblFileName.AutoSize = true;
            this.lblFileName.Location = new Point( 50, 50 );
            this.lblFileName.Name = "lblFileName";
            this.lblFileName.Size = new Size( 184, 15 );
            this.lblFileName.TabIndex = 148;
            this.lblFileName.Text = "#CompanyLoginPage_FileName#";
            // 
            // txtPassword
            // 
            this.txtPassword.Font = new Font( "Segoe UI", 9F );
            this.txtPassword.InputHasError = false;
            this.txtPassword.Location = new Point( 190, 135 );
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new Size( 207, 25 );
            this.txtPassword.TabIndex = 147;
            // 
            // txtUserName
            // 
            this.txtUserName.Font = new Font( "Segoe UI", 9F );
            this.txtUserName.InputHasError = false;
            this.txtUserName.Location = new Point( 190, 110 );
            this.txtUserName.Name = "txtUserName";
            this.txtUserName.PasswordChar = '\0';
            this.txtUserName.Size = new Size( 207, 25 );
            this.txtUserName.TabIndex = 146;
            // 
            // messageToast
            // 
            this.messageToast.BackColor = Color.FromArgb( 255, 242, 240 );
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new Font( "Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, ( (byte)( 0 ) ) );
            this.messageToast.InfoType = MessageType.Error;
            this.messageToast.Location = new Point( 18, 180 );
            this.messageToast.Margin = new Padding( 3, 4, 3, 4 );
            this.messageToast.MaximumSize = new Size( 800, 148 );
            this.messageToast.Message = "";
            this.messageToast.MinimumSize = new Size( 288, 48 );
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new Size( 650, 48 );
            this.messageToast.TabIndex = 145;
            this.messageToast.Visible = false;
            // 
            // S50CACompanyLoginPage
            // 
            this.AutoScaleDimensions = new SizeF( 7F, 15F );
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add( this.lblFileNameValue );
            this.Controls.Add( this.lblFileName );
            this.Controls.Add( this.txtPassword );
            this.Controls.Add( this.txtUserName );
            this.Controls.Add( this.messageToast );
            this.Controls.Add( this.lblPassword );
            this.Controls.Add( this.lblUserName );
            this.Controls.Add( this.lblPathValue );
            this.Controls.Add( this.lblPath );
            this.Controls.Add( this.lblInstruction );
            this.Font = new Font( "Segoe UI", 9F );
            this.Margin = new Padding( 5 );
            this.Name = "S50CACompanyLoginPage";
            this.Size = new Size( 1184, 581 );
            this.ResumeLayout( false );
            this.PerformLayout();
        }
    }
}
