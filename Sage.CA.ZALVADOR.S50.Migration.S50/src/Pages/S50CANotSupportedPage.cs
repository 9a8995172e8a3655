/*
 * A closing wizard page tells the user the company cannot be migrated. It lists every error
 * recorded in Status inside an error toast and offers a link that opens a help address taken from
 * the URL resources. The page marks the wizard as finished and shows a close caption on the next
 * button.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Resources;
using System.Text;
using System.Windows.Forms;

using Sage.UK.ZALVADOR.Migration.Wizard;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Resources = Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class S50CANotSupportedPage : MigrationPage
    {
        private System.ComponentModel.IContainer components = null;
        private MessageToast mtErrorMsg;
        private System.Windows.Forms.LinkLabel lblLnkStep;

        public S50CANotSupportedPage()
        {
            InitializeComponent();

            PageTitle = "#CompanyNotSupportedPage_PageTitle#";
            NextButtonCaption = "#Button_Close#";
            Finished = true;

            mtErrorMsg.Visible = true;
            lblLnkStep.Text = "#CompanyNotSupportedPage_Step#";
            // Under fr-CA only the first 14 characters of the step text are clickable, otherwise
            // the first 10; this replaces the LinkArea set in InitializeComponent.
            lblLnkStep.LinkArea = Culture.Name == "fr-CA" ? new LinkArea(0, 14) : new LinkArea(0, 10);
        }

        public override void OnPageBegin()
        {
            StringBuilder sb = new StringBuilder("");

            // Each error description goes on its own line, in the order GetErrorArray returns
            // them; with no errors the toast message is empty.
            foreach (IStatusMessage msg in Status.GetErrorArray())
            {
                sb.AppendFormat("{0}{1}", msg.Description, Environment.NewLine);
            }

            mtErrorMsg.Message = sb.ToString();
            mtErrorMsg.EnableTooltip = false;

            base.OnPageBegin();
        }

        private void lblLnkStep_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            try
            {
                // Any failure to open the link is caught and recorded as a migration-failed
                // warning rather than thrown.
                Process.Start(URLs.ResourceManager.GetString("URL_Accounting_Learn_More"));
            }
            catch { Status.Warn(StatusArea.MigrationFailed, Resources.ResourceUtil.GetString("ErrorReport_OpenLink"), 0);}
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblLnkStep = new System.Windows.Forms.LinkLabel();
            this.mtErrorMsg = new MessageToast();
            this.SuspendLayout();

            this.lblLnkStep.AutoSize = true;
            this.lblLnkStep.LinkArea = new System.Windows.Forms.LinkArea(10, 35);
            this.lblLnkStep.Location = new System.Drawing.Point(17, 180);
            this.lblLnkStep.Name = "lblLnkStep";
            this.lblLnkStep.Size = new System.Drawing.Size(205, 21);
            this.lblLnkStep.TabIndex = 11;
            this.lblLnkStep.TabStop = true;
            this.lblLnkStep.Text = "#CompanyNotSupportedPage_Step#";
            this.lblLnkStep.UseCompatibleTextRendering = true;
            this.lblLnkStep.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblLnkStep_LinkClicked);

            this.mtErrorMsg.BackColor = System.Drawing.Color.FromArgb(255, 242, 240);
            this.mtErrorMsg.CausesValidation = false;
            this.mtErrorMsg.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.mtErrorMsg.InfoType = MessageType.Error;
            this.mtErrorMsg.Location = new System.Drawing.Point(12, 30);
            this.mtErrorMsg.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.mtErrorMsg.MaximumSize = new System.Drawing.Size(1138, 131);
            this.mtErrorMsg.Message = "CompanyNotSupportedPage_ErrorMsg";
            this.mtErrorMsg.MinimumSize = new System.Drawing.Size(252, 36);
            this.mtErrorMsg.Name = "mtErrorMsg";
            this.mtErrorMsg.Size = new System.Drawing.Size(715, 131);
            this.mtErrorMsg.TabIndex = 10;
            this.mtErrorMsg.Visible = false;

            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblLnkStep);
            this.Controls.Add(this.mtErrorMsg);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Margin = new System.Windows.Forms.Padding(5);
            this.Name = "S50CANotSupportedPage";
            this.Size = new System.Drawing.Size(767, 370);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
