/*
 * Defines a page with no controls of its own that keeps the base defaults but hides Next and Back,
 * leaving Cancel as its only enabled button.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// A utility MigrationPage which starts up and shuts itself down properly.
    /// </summary>
    public class NullPage : MigrationPage
    {
        private IContainer components;

        public NullPage()
        {
            this.InitializeComponent();
            // These replace the Enabled states that the base constructor set; Cancel keeps its
            // Enabled state.
            this.NextButtonEnabled = ButtonState.Hidden;
            this.BackButtonEnabled = ButtonState.Hidden;
        }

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
            // NullPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "NullPage";
            this.Size = new System.Drawing.Size(777, 354);
            this.ResumeLayout(false);

        }
    }
}
