/*
 * An output folder page that, on Next, makes sure the chosen folder exists and places a desktop
 * shortcut to it before the base page continues. If either step fails, an error label is shown and
 * the user stays on the page.
 */
using System;
using System.IO;
using System.Windows.Forms;

using Sage.UK.ZALVADOR.Migration.Wizard;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class S50CAOutputFolderPage : OutputFolderPage
    {
        private System.Windows.Forms.Label lblError;

        public S50CAOutputFolderPage()
        {
            InitializeComponent();
            lblError.Visible = false;
            // Default output folder is "Sage Cloud Migration" under the Public Documents folder
            // (Mono has none and gives "", so the folder is made absolute).
            DefaultFolder = Path.GetFullPath(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments),
                        "Sage Cloud Migration"));
        }

        public override bool OnNextClick()
        {
            IPageContent outputFolderModel = GetContent();
            try
            {
                // A content object of any other type makes this cast throw, which lands in the
                // catch below like an IO or shortcut error.
                string outputFolder = ((OutputFolderModel)outputFolderModel).OutputFolder;

                if (!Directory.Exists(outputFolder))
                {
                    Directory.CreateDirectory(outputFolder);
                }

                var shell = new IWshRuntimeLibrary.WshShell();

                // The shortcut is built through the Windows Script Host COM object and saved to
                // the current user's desktop directory under a fixed file name.
                IWshRuntimeLibrary.IWshShortcut shortCut = (IWshRuntimeLibrary.IWshShortcut)shell.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) + "\\Sage Cloud Migration.lnk");

                shortCut.TargetPath = outputFolder;
                shortCut.Save();
            }
            catch (Exception)
            {
                lblError.Visible = true;
                return false;
            }
            // The label is hidden again once both steps succeed, so an earlier failure does not
            // stay on screen.
            lblError.Visible = false;
            return base.OnNextClick();
        }

        private void InitializeComponent()
        {
            this.lblError = new System.Windows.Forms.Label();
            this.SuspendLayout();

            this.lblError.AutoSize = true;
            this.lblError.ForeColor = System.Drawing.Color.Red;
            this.lblError.Location = new System.Drawing.Point(40, 119);
            this.lblError.Name = "lblError";
            this.lblError.Size = new System.Drawing.Size(216, 15);
            this.lblError.TabIndex = 138;
            this.lblError.Text = "#SelectCompanyPage_InvalidFileLabel#";

            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.Controls.Add(this.lblError);
            this.Name = "S50CAOutputFolderPage";
            this.Size = new System.Drawing.Size(767, 360);
            this.Controls.SetChildIndex(this.lblError, 0);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
