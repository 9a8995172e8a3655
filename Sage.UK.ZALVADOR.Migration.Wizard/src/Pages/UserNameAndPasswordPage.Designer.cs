namespace Sage.UK.ZALVADOR.Migration.Wizard.Pages
{
    partial class UserNameAndPasswordPage
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblCompanyName = new System.Windows.Forms.Label();
            this.lblCompanyNameCaption = new System.Windows.Forms.Label();
            this.lblPassword = new System.Windows.Forms.Label();
            this.lblUserName = new System.Windows.Forms.Label();
            this.lblInstructions = new System.Windows.Forms.Label();
            this.txtPassword = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtUserName = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.messageToast = new Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast();
            this.SuspendLayout();
            // 
            // lblCompanyName
            // 
            this.lblCompanyName.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompanyName.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompanyName.Location = new System.Drawing.Point(144, 71);
            this.lblCompanyName.Name = "lblCompanyName";
            this.lblCompanyName.Size = new System.Drawing.Size(155, 23);
            this.lblCompanyName.TabIndex = 143;
            this.lblCompanyName.UseMnemonic = false;
            // 
            // lblCompanyNameCaption
            // 
            this.lblCompanyNameCaption.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompanyNameCaption.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompanyNameCaption.Location = new System.Drawing.Point(40, 71);
            this.lblCompanyNameCaption.Name = "lblCompanyNameCaption";
            this.lblCompanyNameCaption.Size = new System.Drawing.Size(96, 21);
            this.lblCompanyNameCaption.TabIndex = 142;
            this.lblCompanyNameCaption.Text = "#CredentialsPage_Company#";
            this.lblCompanyNameCaption.UseMnemonic = false;
            // 
            // lblPassword
            // 
            this.lblPassword.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPassword.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblPassword.Location = new System.Drawing.Point(40, 125);
            this.lblPassword.Name = "lblPassword";
            this.lblPassword.Size = new System.Drawing.Size(96, 21);
            this.lblPassword.TabIndex = 141;
            this.lblPassword.Text = "#CredentialsPage_Password#";
            this.lblPassword.UseMnemonic = false;
            // 
            // lblUserName
            // 
            this.lblUserName.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblUserName.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblUserName.Location = new System.Drawing.Point(40, 98);
            this.lblUserName.Name = "lblUserName";
            this.lblUserName.Size = new System.Drawing.Size(96, 21);
            this.lblUserName.TabIndex = 139;
            this.lblUserName.Text = "#CredentialsPage_Username#";
            this.lblUserName.UseMnemonic = false;
            // 
            // lblInstructions
            // 
            this.lblInstructions.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInstructions.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblInstructions.Location = new System.Drawing.Point(14, 18);
            this.lblInstructions.Name = "lblInstructions";
            this.lblInstructions.Size = new System.Drawing.Size(742, 40);
            this.lblInstructions.TabIndex = 135;
            this.lblInstructions.Text = "#CredentialsPage_Intro#";
            this.lblInstructions.UseMnemonic = false;
            // 
            // txtPassword
            // 
            this.txtPassword.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtPassword.InputHasError = false;
            this.txtPassword.Location = new System.Drawing.Point(147, 121);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(207, 25);
            this.txtPassword.TabIndex = 150;
            this.txtPassword.Visible = false;
            this.txtPassword.TextKeyDown += new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl.InnerTextEvent(this.txtPassword_TextKeyDown);
            this.txtPassword.Enter += new System.EventHandler(this.txtPassword_Enter);
            // 
            // txtUserName
            // 
            this.txtUserName.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtUserName.InputHasError = false;
            this.txtUserName.Location = new System.Drawing.Point(147, 96);
            this.txtUserName.Name = "txtUserName";
            this.txtUserName.PasswordChar = '\0';
            this.txtUserName.Size = new System.Drawing.Size(207, 25);
            this.txtUserName.TabIndex = 149;
            this.txtUserName.Visible = false;
            this.txtUserName.TextKeyDown += new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl.InnerTextEvent(this.txtUserName_TextKeyDown);
            this.txtUserName.Enter += new System.EventHandler(this.txtUserName_Enter);
            // 
            // messageToast
            // 
            this.messageToast.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(240)))));
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.Fail;
            this.messageToast.Location = new System.Drawing.Point(43, 163);
            this.messageToast.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.messageToast.MaximumSize = new System.Drawing.Size(800, 148);
            this.messageToast.Message = "CredentialsPage_Fail";
            this.messageToast.MinimumSize = new System.Drawing.Size(288, 48);
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new System.Drawing.Size(650, 48);
            this.messageToast.TabIndex = 148;
            this.messageToast.Visible = false;
            // 
            // UserNameAndPasswordPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.txtPassword);
            this.Controls.Add(this.txtUserName);
            this.Controls.Add(this.messageToast);
            this.Controls.Add(this.lblCompanyName);
            this.Controls.Add(this.lblCompanyNameCaption);
            this.Controls.Add(this.lblPassword);
            this.Controls.Add(this.lblUserName);
            this.Controls.Add(this.lblInstructions);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.Name = "UserNameAndPasswordPage";
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.Label lblInstructions;
        private System.Windows.Forms.Label lblUserName;
        private System.Windows.Forms.Label lblPassword;
        private System.Windows.Forms.Label lblCompanyNameCaption;
        private System.Windows.Forms.Label lblCompanyName;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtPassword;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtUserName;
        private Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast messageToast;
    }
}
