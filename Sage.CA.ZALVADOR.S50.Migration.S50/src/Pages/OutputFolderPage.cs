/*
 * Wizard page with a label, a folder text box and a browse button. OnPageBegin puts DefaultFolder
 * into an empty box, so DefaultFolder must be set before the page is shown. Browse writes the
 * chosen folder into the box, and GetContent reads it back as an OutputFolderModel.
 */
using System;
using System.Windows.Forms;

using Sage.UK.ZALVADOR.Migration.Wizard;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// Wizard page where the folder the migration writes its files to is chosen. The folder starts
    /// as DefaultFolder and can be typed or browsed to.
    /// </summary>
    public class OutputFolderPage : MigrationPage
    {
        private System.ComponentModel.IContainer components = null;
        private Label lblIntro;
        private TextBox txtOutputFolder;
        private Button btnBrowse;

        public OutputFolderPage()
        {
            InitializeComponent();
            PageTitle = "#OutputFolderPage_PageTitle#";
        }

        /// <summary>
        /// The folder shown until another is chosen.
        /// </summary>
        public string DefaultFolder { get; set; }

        public override void OnPageBegin()
        {
            // Only an empty box is filled, so a folder that was typed or browsed earlier is kept
            // when the user returns to the page.
            if (string.IsNullOrEmpty(txtOutputFolder.Text))
            {
                txtOutputFolder.Text = DefaultFolder;
            }
            base.OnPageBegin();
        }

        /// <summary>
        /// The chosen folder, as an OutputFolderModel.
        /// </summary>
        public override IPageContent GetContent()
        {
            // Empty text falls back to DefaultFolder without trimming. Text of only spaces is not
            // empty, so it trims to an empty string.
            return new OutputFolderModel
            {
                PageName = PageName,
                OutputFolder = string.IsNullOrEmpty(txtOutputFolder.Text) ? DefaultFolder : txtOutputFolder.Text.Trim()
            };
        }

        private void btnBrowse_Click(object sender, EventArgs e)
        {
            BrowseDialog.BrowseToFolder(txtOutputFolder);
        }

        protected override void Dispose(bool disposing)
        {
            // InitializeComponent never assigns components, so it stays null and only the base
            // class disposal runs.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblIntro = new System.Windows.Forms.Label();
            this.txtOutputFolder = new System.Windows.Forms.TextBox();
            this.btnBrowse = new System.Windows.Forms.Button();
            this.SuspendLayout();

            this.lblIntro.AutoSize = true;
            this.lblIntro.Location = new System.Drawing.Point(16, 28);
            this.lblIntro.Name = "lblIntro";
            this.lblIntro.Size = new System.Drawing.Size(160, 15);
            this.lblIntro.TabIndex = 1;
            this.lblIntro.Text = "#OutputFolderPage_Intro#";

            this.txtOutputFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtOutputFolder.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtOutputFolder.Location = new System.Drawing.Point(40, 80);
            this.txtOutputFolder.Name = "txtOutputFolder";
            this.txtOutputFolder.Size = new System.Drawing.Size(526, 23);
            this.txtOutputFolder.TabIndex = 2;

            this.btnBrowse.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(37)))), ((int)(((byte)(91)))), ((int)(((byte)(199)))));
            this.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnBrowse.ForeColor = System.Drawing.Color.White;
            this.btnBrowse.Location = new System.Drawing.Point(572, 79);
            this.btnBrowse.Name = "btnBrowse";
            this.btnBrowse.Size = new System.Drawing.Size(90, 25);
            this.btnBrowse.TabIndex = 3;
            this.btnBrowse.Text = "#Button_Browse#";
            this.btnBrowse.UseVisualStyleBackColor = false;
            this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);

            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.Controls.Add(this.btnBrowse);
            this.Controls.Add(this.txtOutputFolder);
            this.Controls.Add(this.lblIntro);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Margin = new System.Windows.Forms.Padding(5);
            this.Name = "OutputFolderPage";
            this.Size = new System.Drawing.Size(767, 360);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
