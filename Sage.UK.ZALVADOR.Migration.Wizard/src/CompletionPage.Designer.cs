namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CompletionPage
    {
        private System.ComponentModel.IContainer components;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblCompletionScreenBody = new System.Windows.Forms.Label();
            this.lblCompletionScreenHeader = new System.Windows.Forms.Label();
            this.ResultPanel = new System.Windows.Forms.Panel();
            this.SuspendLayout();
            // 
            // lblCompletionScreenBody
            // 
            this.lblCompletionScreenBody.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblCompletionScreenBody.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblCompletionScreenBody.Location = new System.Drawing.Point(12, 48);
            this.lblCompletionScreenBody.Name = "lblCompletionScreenBody";
            this.lblCompletionScreenBody.Size = new System.Drawing.Size(875, 43);
            this.lblCompletionScreenBody.TabIndex = 6;
            this.lblCompletionScreenBody.Text = "Completion Screen Body";
            this.lblCompletionScreenBody.UseMnemonic = false;
            // 
            // lblCompletionScreenHeader
            // 
            this.lblCompletionScreenHeader.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblCompletionScreenHeader.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblCompletionScreenHeader.Location = new System.Drawing.Point(12, 14);
            this.lblCompletionScreenHeader.Name = "lblCompletionScreenHeader";
            this.lblCompletionScreenHeader.Size = new System.Drawing.Size(875, 23);
            this.lblCompletionScreenHeader.TabIndex = 5;
            this.lblCompletionScreenHeader.Text = "Completion Screen Header";
            this.lblCompletionScreenHeader.UseMnemonic = false;
            // 
            // ResultPanel
            // 
            this.ResultPanel.Location = new System.Drawing.Point(17, 45);
            this.ResultPanel.Name = "ResultPanel";
            this.ResultPanel.Size = new System.Drawing.Size(653, 359);
            this.ResultPanel.TabIndex = 7;
            // 
            // CompletionPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ResultPanel);
            this.Controls.Add(this.lblCompletionScreenBody);
            this.Controls.Add(this.lblCompletionScreenHeader);
            this.Name = "CompletionPage";
            this.Size = new System.Drawing.Size(906, 408);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label lblCompletionScreenBody;
        private System.Windows.Forms.Label lblCompletionScreenHeader;
        private System.Windows.Forms.Panel ResultPanel;
    }
}
