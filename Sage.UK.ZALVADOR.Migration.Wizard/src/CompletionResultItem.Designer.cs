namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CompletionResultItem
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
            this.ResultLabel = new System.Windows.Forms.Label();
            this.Image = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.Image)).BeginInit();
            this.SuspendLayout();
            // 
            // ResultLabel
            // 
            this.ResultLabel.AutoSize = true;
            this.ResultLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(37)))), ((int)(((byte)(91)))), ((int)(((byte)(199)))));
            this.ResultLabel.Location = new System.Drawing.Point(24, 4);
            this.ResultLabel.Name = "ResultLabel";
            this.ResultLabel.Size = new System.Drawing.Size(63, 13);
            this.ResultLabel.TabIndex = 3;
            this.ResultLabel.Text = "ResultLabel";
            this.ResultLabel.Click += new System.EventHandler(this.OnClick);
            this.ResultLabel.MouseLeave += new System.EventHandler(this.OnMouseLeave);
            this.ResultLabel.MouseMove += new System.Windows.Forms.MouseEventHandler(this.OnMouseMove);
            // 
            // Image
            // 
            this.Image.Image = global::Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources.MappingWarning;
            this.Image.Location = new System.Drawing.Point(3, 3);
            this.Image.Name = "Image";
            this.Image.Size = new System.Drawing.Size(17, 17);
            this.Image.TabIndex = 5;
            this.Image.TabStop = false;
            this.Image.Click += new System.EventHandler(this.OnClick);
            this.Image.MouseLeave += new System.EventHandler(this.OnMouseLeave);
            this.Image.MouseMove += new System.Windows.Forms.MouseEventHandler(this.OnMouseMove);
            // 
            // CompletionResultItem
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.Image);
            this.Controls.Add(this.ResultLabel);
            this.Name = "CompletionResultItem";
            this.Size = new System.Drawing.Size(140, 21);
            this.Load += new System.EventHandler(this.CompletionResultItem_Load);
            ((System.ComponentModel.ISupportInitialize)(this.Image)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.PictureBox Image;
        private System.Windows.Forms.Label ResultLabel;
    }
}
