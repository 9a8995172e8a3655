namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    partial class S50CASBCPInstructionPage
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

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.panel1 = new System.Windows.Forms.Panel();
            this.lblStartDate_Title = new System.Windows.Forms.Label();
            this.lblStartDate_Details = new System.Windows.Forms.Label();
            this.lblInactive_Title = new System.Windows.Forms.Label();
            this.lblPhone_Title = new System.Windows.Forms.Label();
            this.lblEmail_Title = new System.Windows.Forms.Label();
            this.lblName_Title = new System.Windows.Forms.Label();
            this.lblInactive_Details = new System.Windows.Forms.Label();
            this.lblPhone_Details = new System.Windows.Forms.Label();
            this.lblEmail_Details = new System.Windows.Forms.Label();
            this.lblName_Details = new System.Windows.Forms.Label();
            this.lblInstruction = new System.Windows.Forms.Label();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.lblStartDate_Title);
            this.panel1.Controls.Add(this.lblStartDate_Details);
            this.panel1.Controls.Add(this.lblInactive_Title);
            this.panel1.Controls.Add(this.lblPhone_Title);
            this.panel1.Controls.Add(this.lblEmail_Title);
            this.panel1.Controls.Add(this.lblName_Title);
            this.panel1.Controls.Add(this.lblInactive_Details);
            this.panel1.Controls.Add(this.lblPhone_Details);
            this.panel1.Controls.Add(this.lblEmail_Details);
            this.panel1.Controls.Add(this.lblName_Details);
            this.panel1.Controls.Add(this.lblInstruction);
            this.panel1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.panel1.Location = new System.Drawing.Point(0, 2);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(767, 400);
            this.panel1.TabIndex = 0;
            // 
            // lblStartDate_Title
            // 
            this.lblStartDate_Title.AutoSize = true;
            this.lblStartDate_Title.Font = new System.Drawing.Font("Segoe UI Semibold", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblStartDate_Title.Location = new System.Drawing.Point(17, 99);
            this.lblStartDate_Title.Name = "lblStartDate_Title";
            this.lblStartDate_Title.Size = new System.Drawing.Size(216, 15);
            this.lblStartDate_Title.TabIndex = 146;
            this.lblStartDate_Title.Text = "#PELRERAInstructionPage_StartDate_Title#";
            // 
            // lblStartDate_Details
            // 
            this.lblStartDate_Details.Location = new System.Drawing.Point(17, 118);
            this.lblStartDate_Details.Name = "lblStartDate_Details";
            this.lblStartDate_Details.Size = new System.Drawing.Size(710, 44);
            this.lblStartDate_Details.TabIndex = 145;
            this.lblStartDate_Details.Text = "#PELRERAInstructionPage_StartDate_Details#";
            // 
            // lblInactive_Title
            // 
            this.lblInactive_Title.AutoSize = true;
            this.lblInactive_Title.Font = new System.Drawing.Font("Segoe UI Semibold", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInactive_Title.Location = new System.Drawing.Point(17, 337);
            this.lblInactive_Title.Name = "lblInactive_Title";
            this.lblInactive_Title.Size = new System.Drawing.Size(208, 15);
            this.lblInactive_Title.TabIndex = 144;
            this.lblInactive_Title.Text = "#PELRERAInstructionPage_Inactive_Title#";
            // 
            // lblPhone_Title
            // 
            this.lblPhone_Title.AutoSize = true;
            this.lblPhone_Title.Font = new System.Drawing.Font("Segoe UI Semibold", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPhone_Title.Location = new System.Drawing.Point(17, 245);
            this.lblPhone_Title.Name = "lblPhone_Title";
            this.lblPhone_Title.Size = new System.Drawing.Size(200, 15);
            this.lblPhone_Title.TabIndex = 143;
            this.lblPhone_Title.Text = "#PELRERAInstructionPage_Phone_Title#";
            // 
            // lblEmail_Title
            // 
            this.lblEmail_Title.AutoSize = true;
            this.lblEmail_Title.Font = new System.Drawing.Font("Segoe UI Semibold", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblEmail_Title.Location = new System.Drawing.Point(17, 167);
            this.lblEmail_Title.Name = "lblEmail_Title";
            this.lblEmail_Title.Size = new System.Drawing.Size(195, 15);
            this.lblEmail_Title.TabIndex = 142;
            this.lblEmail_Title.Text = "#PELRERAInstructionPage_Email_Title#";
            // 
            // lblName_Title
            // 
            this.lblName_Title.AutoSize = true;
            this.lblName_Title.Font = new System.Drawing.Font("Segoe UI Semibold", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblName_Title.Location = new System.Drawing.Point(17, 35);
            this.lblName_Title.Name = "lblName_Title";
            this.lblName_Title.Size = new System.Drawing.Size(198, 15);
            this.lblName_Title.TabIndex = 141;
            this.lblName_Title.Text = "#PELRERAInstructionPage_Name_Title#";
            // 
            // lblInactive_Details
            // 
            this.lblInactive_Details.Location = new System.Drawing.Point(17, 356);
            this.lblInactive_Details.Name = "lblInactive_Details";
            this.lblInactive_Details.Size = new System.Drawing.Size(710, 40);
            this.lblInactive_Details.TabIndex = 140;
            this.lblInactive_Details.Text = "#PELRERAInstructionPage_Inactive_Details#";
            // 
            // lblPhone_Details
            // 
            this.lblPhone_Details.Location = new System.Drawing.Point(17, 264);
            this.lblPhone_Details.Name = "lblPhone_Details";
            this.lblPhone_Details.Size = new System.Drawing.Size(710, 66);
            this.lblPhone_Details.TabIndex = 139;
            this.lblPhone_Details.Text = "#PELRERAInstructionPage_Phone_Details#";
            // 
            // lblEmail_Details
            // 
            this.lblEmail_Details.Location = new System.Drawing.Point(17, 186);
            this.lblEmail_Details.Name = "lblEmail_Details";
            this.lblEmail_Details.Size = new System.Drawing.Size(710, 48);
            this.lblEmail_Details.TabIndex = 138;
            this.lblEmail_Details.Text = "#PELRERAInstructionPage_Email_Details#";
            // 
            // lblName_Details
            // 
            this.lblName_Details.Location = new System.Drawing.Point(17, 54);
            this.lblName_Details.Name = "lblName_Details";
            this.lblName_Details.Size = new System.Drawing.Size(710, 40);
            this.lblName_Details.TabIndex = 137;
            this.lblName_Details.Text = "#PELRERAInstructionPage_Name_Details#";
            // 
            // lblInstruction
            // 
            this.lblInstruction.AutoSize = true;
            this.lblInstruction.Location = new System.Drawing.Point(17, 4);
            this.lblInstruction.Name = "lblInstruction";
            this.lblInstruction.Size = new System.Drawing.Size(162, 15);
            this.lblInstruction.TabIndex = 136;
            this.lblInstruction.Text = "#PELRERAInstructionPage_Intro#";
            // 
            // S50CASBCPInstructionPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Name = "S50CASBCPInstructionPage";
            this.Size = new System.Drawing.Size(767, 400);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label lblInstruction;
        private System.Windows.Forms.Label lblName_Details;
        private System.Windows.Forms.Label lblInactive_Details;
        private System.Windows.Forms.Label lblPhone_Details;
        private System.Windows.Forms.Label lblEmail_Details;
        private System.Windows.Forms.Label lblInactive_Title;
        private System.Windows.Forms.Label lblPhone_Title;
        private System.Windows.Forms.Label lblEmail_Title;
        private System.Windows.Forms.Label lblName_Title;
        private System.Windows.Forms.Label lblStartDate_Title;
        private System.Windows.Forms.Label lblStartDate_Details;
    }
}
