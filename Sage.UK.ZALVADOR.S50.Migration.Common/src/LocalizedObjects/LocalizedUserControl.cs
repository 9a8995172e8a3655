/*
 * A WinForms user control base that localizes its child controls on load by calling
 * ResourceUtil.UpdateControlsWithLocalizedText on itself once the base OnLoad has run.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;



namespace Sage.UK.ZALVADOR.S50.Migration.Common.LocalizedObjects
{
    public class LocalizedUserControl : UserControl
    {
        public LocalizedUserControl()
        {
            InitializeComponent();
        }

        protected override void OnLoad(EventArgs e)
        {
            // Calling the base first raises the Load event, so any text that Load handlers set is
            // also covered by the localization step that follows.
            base.OnLoad(e);
            ResourceUtil.UpdateControlsWithLocalizedText(this);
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
            this.components = new System.ComponentModel.Container();
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        }

        private IContainer components = null;
    }
}
