namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CsvSourceFilesPage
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
            this.lblTransactionsLeaveBlank = new System.Windows.Forms.Label();
            this.txtTransactions = new System.Windows.Forms.TextBox();
            this.btnTransactionsBrowse = new System.Windows.Forms.Button();
            this.lblIntroRunReport = new System.Windows.Forms.Label();
            this.lblTransactionsFile = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // lblTransactionsLeaveBlank
            // 
            this.lblTransactionsLeaveBlank.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblTransactionsLeaveBlank.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblTransactionsLeaveBlank.Location = new System.Drawing.Point(14, 108);
            this.lblTransactionsLeaveBlank.Name = "lblTransactionsLeaveBlank";
            this.lblTransactionsLeaveBlank.Size = new System.Drawing.Size(742, 23);
            this.lblTransactionsLeaveBlank.TabIndex = 132;
            this.lblTransactionsLeaveBlank.Text = "#CsvSourceFilePage_LeaveBlank#";
            this.lblTransactionsLeaveBlank.UseMnemonic = false;
            // 
            // txtTransactions
            // 
            this.txtTransactions.BackColor = System.Drawing.Color.White;
            this.txtTransactions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtTransactions.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.txtTransactions.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.txtTransactions.Location = new System.Drawing.Point(144, 69);
            this.txtTransactions.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.txtTransactions.Name = "txtTransactions";
            this.txtTransactions.Size = new System.Drawing.Size(531, 23);
            this.txtTransactions.TabIndex = 130;
            this.txtTransactions.TextChanged += new System.EventHandler(this.txtTransactions_TextChanged);
            this.txtTransactions.Enter += new System.EventHandler(this.txtTransactions_Enter);
            // 
            // btnTransactionsBrowse
            // 
            this.btnTransactionsBrowse.BackColor = System.Drawing.SystemColors.Control;
            this.btnTransactionsBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnTransactionsBrowse.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.btnTransactionsBrowse.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.btnTransactionsBrowse.Location = new System.Drawing.Point(681, 68);
            this.btnTransactionsBrowse.Name = "btnTransactionsBrowse";
            this.btnTransactionsBrowse.Size = new System.Drawing.Size(69, 25);
            this.btnTransactionsBrowse.TabIndex = 130;
            this.btnTransactionsBrowse.Text = "#Button_Browse#";
            this.btnTransactionsBrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.btnTransactionsBrowse.UseVisualStyleBackColor = false;
            this.btnTransactionsBrowse.Click += new System.EventHandler(this.btnTransactionsBrowse_Click);
            // 
            // lblIntroRunReport
            // 
            this.lblIntroRunReport.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblIntroRunReport.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblIntroRunReport.Location = new System.Drawing.Point(14, 18);
            this.lblIntroRunReport.Name = "lblIntroRunReport";
            this.lblIntroRunReport.Size = new System.Drawing.Size(742, 40);
            this.lblIntroRunReport.TabIndex = 129;
            this.lblIntroRunReport.Text = "#CsvSourceFilePage_Intro#";
            this.lblIntroRunReport.UseMnemonic = false;
            // 
            // lblTransactionsFile
            // 
            this.lblTransactionsFile.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.lblTransactionsFile.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblTransactionsFile.Location = new System.Drawing.Point(40, 71);
            this.lblTransactionsFile.Name = "lblTransactionsFile";
            this.lblTransactionsFile.Size = new System.Drawing.Size(96, 21);
            this.lblTransactionsFile.TabIndex = 133;
            this.lblTransactionsFile.Text = "#CsvSourceFilePage_TransactionFile#";
            this.lblTransactionsFile.UseMnemonic = false;
            // 
            // CsvSourceFilesPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblTransactionsFile);
            this.Controls.Add(this.lblTransactionsLeaveBlank);
            this.Controls.Add(this.txtTransactions);
            this.Controls.Add(this.btnTransactionsBrowse);
            this.Controls.Add(this.lblIntroRunReport);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            this.Name = "CsvSourceFilesPage";
            this.Size = new System.Drawing.Size(777, 354);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label lblTransactionsLeaveBlank;
        private System.Windows.Forms.TextBox txtTransactions;
        private System.Windows.Forms.Button btnTransactionsBrowse;
        private System.Windows.Forms.Label lblIntroRunReport;
        private System.Windows.Forms.Label lblTransactionsFile;
    }
}
