namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CompletionResultGroupBox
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
            if (disposing && (components != null)) {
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
            this.GroupTitle = new System.Windows.Forms.Label();
            this.Image = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.Image)).BeginInit();
            this.SuspendLayout();
            // 
            // GroupTitle
            // 
            this.GroupTitle.AutoSize = true;
            this.GroupTitle.Location = new System.Drawing.Point(21, 6);
            this.GroupTitle.Name = "GroupTitle";
            this.GroupTitle.Size = new System.Drawing.Size(56, 13);
            this.GroupTitle.TabIndex = 0;
            this.GroupTitle.Text = "GroupTitle";
            // 
            // Image
            // 
            this.Image.Image = global::Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources.MappingWarning;
            this.Image.Location = new System.Drawing.Point(3, 5);
            this.Image.Name = "Image";
            this.Image.Size = new System.Drawing.Size(17, 17);
            this.Image.TabIndex = 6;
            this.Image.TabStop = false;
            // 
            // CompletionResultGroupBox
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.Image);
            this.Controls.Add(this.GroupTitle);
            this.Name = "CompletionResultGroupBox";
            this.Size = new System.Drawing.Size(906, 408);
            ((System.ComponentModel.ISupportInitialize)(this.Image)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label GroupTitle;
        private System.Windows.Forms.PictureBox Image;
    }
}
