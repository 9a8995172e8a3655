namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class ConfirmationPage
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
            this.lblIntroConfirmation = new System.Windows.Forms.Label();
            this.treeConfirmation = new System.Windows.Forms.TreeView();
            this.lblSummary = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // lblIntroConfirmation
            // 
            this.lblIntroConfirmation.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblIntroConfirmation.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblIntroConfirmation.Location = new System.Drawing.Point(14, 18);
            this.lblIntroConfirmation.Name = "lblIntroConfirmation";
            this.lblIntroConfirmation.Size = new System.Drawing.Size(742, 49);
            this.lblIntroConfirmation.TabIndex = 130;
            this.lblIntroConfirmation.Text = "#ConfirmationPage_Intro#";
            this.lblIntroConfirmation.UseMnemonic = false;
            // 
            // treeConfirmation
            // 
            this.treeConfirmation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.treeConfirmation.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.treeConfirmation.Location = new System.Drawing.Point(17, 87);
            this.treeConfirmation.Name = "treeConfirmation";
            this.treeConfirmation.ShowPlusMinus = false;
            this.treeConfirmation.Size = new System.Drawing.Size(739, 238);
            this.treeConfirmation.TabIndex = 132;
            // 
            // lblSummary
            // 
            this.lblSummary.BackColor = System.Drawing.SystemColors.Window;
            this.lblSummary.Font = new System.Drawing.Font("Segoe UI", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            this.lblSummary.ForeColor = System.Drawing.Color.FromArgb(52, 214, 30);
            this.lblSummary.Location = new System.Drawing.Point(23, 93);
            this.lblSummary.Name = "lblSummary";
            this.lblSummary.Size = new System.Drawing.Size(727, 222);
            this.lblSummary.TabIndex = 4;
            this.lblSummary.Text = "Building summary, please wait...";
            this.lblSummary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // ConfirmationPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblSummary);
            this.Controls.Add(this.treeConfirmation);
            this.Controls.Add(this.lblIntroConfirmation);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.Name = "ConfirmationPage";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label lblIntroConfirmation;
        private System.Windows.Forms.TreeView treeConfirmation;
        private System.Windows.Forms.Label lblSummary;
    }
}
