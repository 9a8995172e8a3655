namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    partial class S50CAConfirmationPage
    {
        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // S50CAConfirmationPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.Name = "S50CAConfirmationPage";
            this.Size = new System.Drawing.Size(767, 360);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
