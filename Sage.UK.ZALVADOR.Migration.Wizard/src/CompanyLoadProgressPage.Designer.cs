namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CompanyLoadProgressPage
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
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private System.Windows.Forms.Label lblDescribeCompanyLoad;
        private System.Windows.Forms.ProgressBar barProgress;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label lblMessage;

        private void InitializeComponent()
        {
            this.lblDescribeCompanyLoad = new System.Windows.Forms.Label();
            this.barProgress = new System.Windows.Forms.ProgressBar();
            this.btnCancel = new System.Windows.Forms.Button();
            this.lblMessage = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // lblDescribeCompanyLoad
            // 
            this.lblDescribeCompanyLoad.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDescribeCompanyLoad.ForeColor = System.Drawing.Color.Gray;
            this.lblDescribeCompanyLoad.Location = new System.Drawing.Point(12, 10);
            this.lblDescribeCompanyLoad.Name = "lblDescribeCompanyLoad";
            this.lblDescribeCompanyLoad.Size = new System.Drawing.Size(742, 57);
            this.lblDescribeCompanyLoad.TabIndex = 124;
            this.lblDescribeCompanyLoad.Text = "#CompanyLoadProgressPage_Desc#";
            this.lblDescribeCompanyLoad.UseMnemonic = false;
            // 
            // barProgress
            // 
            this.barProgress.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.barProgress.Location = new System.Drawing.Point(15, 105);
            this.barProgress.Name = "barProgress";
            this.barProgress.Size = new System.Drawing.Size(745, 27);
            this.barProgress.Style = System.Windows.Forms.ProgressBarStyle.Marquee;
            this.barProgress.TabIndex = 125;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.AutoEllipsis = true;
            this.btnCancel.BackColor = System.Drawing.SystemColors.Control;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancel.Location = new System.Drawing.Point(670, 138);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(90, 25);
            this.btnCancel.TabIndex = 126;
            this.btnCancel.Text = "#Button_Cancel#";
            this.btnCancel.UseVisualStyleBackColor = false;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblMessage
            // 
            this.lblMessage.AutoEllipsis = true;
            this.lblMessage.AutoSize = true;
            this.lblMessage.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMessage.Location = new System.Drawing.Point(12, 103);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(130, 15);
            this.lblMessage.TabIndex = 127;
            this.lblMessage.Text = "Performing operation...";
            // 
            // CompanyLoadProgressPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.lblMessage);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.barProgress);
            this.Controls.Add(this.lblDescribeCompanyLoad);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "CompanyLoadProgressPage";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
