/*
 * A company-selection page that picks a company by folder rather than by file. Browse opens a
 * folder dialog titled with the source plugin's short name. When the user confirms, the path left
 * in the text box is written into the company grid and the wizard buttons are refreshed.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Pages
{
    public class CompanySelectionPageForFolders : CompanySelectionPage
    {
        public CompanySelectionPageForFolders()
        {
            InitializeComponent();
            // This runs after InitializeComponent, so the localised label text replaces the
            // English text that the designer code assigns.
            BrowseToDatabaseLabelText = ResourceUtil.GetString("#CompanySelectionPage_BrowseCompanyFolder#");
        }

        protected override void BrowseButton_Click(object sender, EventArgs e)
        {
            var plugin = PluginManager.Source.AsExportPlugin();
            var heading = string.Format(ResourceUtil.GetString("CompanySelectionPage_BrowseDialogHeading"),
                plugin.PluginShortName);
            // Any result other than OK leaves the grid and the buttons untouched.
            if (BrowseDialog.BrowseToFolder(BrowseToDatabaseText, heading) != DialogResult.OK)
                return;

            SetCompanyInGrid(BrowseToDatabaseText.Text);
            DoButtons();
        }

        #region Windows Form Designer generated code

        private IContainer components = null; 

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
            this.SuspendLayout();
            // 
            // CompanySelectionPageForFolders
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BrowseToDatabaseLabelText = "Alternatively, browse directly to the company file:";
            this.Name = "CompanySelectionPageForFolders";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
