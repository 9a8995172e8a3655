using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    partial class S50CAOptionsPage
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
            this.cbExportYear = new System.Windows.Forms.ComboBox();
            this.lblExportYearIntro = new System.Windows.Forms.Label();
            this.MappingGrid = new System.Windows.Forms.DataGridView();
            this.lblIntroChooseCompany = new System.Windows.Forms.Label();
            this.rbBalanceOnly = new System.Windows.Forms.RadioButton();
            this.rbFiscalYrs = new System.Windows.Forms.RadioButton();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.cbFutureTxn = new System.Windows.Forms.CheckBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.dtpOBDate = new UserControls.DatePicker();
            this.mtInfor = new MessageToast();
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // cbExportYear
            // 
            this.cbExportYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbExportYear.FormattingEnabled = true;
            this.cbExportYear.Location = new System.Drawing.Point(264, 39);
            this.cbExportYear.Name = "cbExportYear";
            this.cbExportYear.Size = new System.Drawing.Size(270, 23);
            this.cbExportYear.TabIndex = 141;
            // 
            // lblExportYearIntro
            // 
            this.lblExportYearIntro.AutoSize = true;
            this.lblExportYearIntro.Location = new System.Drawing.Point(32, 45);
            this.lblExportYearIntro.Name = "lblExportYearIntro";
            this.lblExportYearIntro.Size = new System.Drawing.Size(175, 15);
            this.lblExportYearIntro.TabIndex = 137;
            this.lblExportYearIntro.Text = "#OptionsPage_ExportYearIntro#";
            // 
            // MappingGrid
            // 
            this.MappingGrid.AllowUserToAddRows = false;
            this.MappingGrid.AllowUserToDeleteRows = false;
            this.MappingGrid.AllowUserToResizeRows = false;
            this.MappingGrid.BackgroundColor = System.Drawing.Color.White;
            this.MappingGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.MappingGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
            this.MappingGrid.Location = new System.Drawing.Point(16, 21);
            this.MappingGrid.Margin = new System.Windows.Forms.Padding(2);
            this.MappingGrid.MultiSelect = false;
            this.MappingGrid.Name = "MappingGrid";
            this.MappingGrid.RowHeadersVisible = false;
            this.MappingGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.MappingGrid.ShowEditingIcon = false;
            this.MappingGrid.Size = new System.Drawing.Size(646, 147);
            this.MappingGrid.TabIndex = 146;
            // 
            // lblIntroChooseCompany
            // 
            this.lblIntroChooseCompany.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblIntroChooseCompany.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblIntroChooseCompany.Location = new System.Drawing.Point(13, 15);
            this.lblIntroChooseCompany.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblIntroChooseCompany.Name = "lblIntroChooseCompany";
            this.lblIntroChooseCompany.Size = new System.Drawing.Size(649, 22);
            this.lblIntroChooseCompany.TabIndex = 131;
            this.lblIntroChooseCompany.Text = "#OptionsPage_Intro#";
            this.lblIntroChooseCompany.UseMnemonic = false;
            // 
            // rbBalanceOnly
            // 
            this.rbBalanceOnly.AutoSize = true;
            this.rbBalanceOnly.Location = new System.Drawing.Point(16, 66);
            this.rbBalanceOnly.Margin = new System.Windows.Forms.Padding(2);
            this.rbBalanceOnly.Name = "rbBalanceOnly";
            this.rbBalanceOnly.Size = new System.Drawing.Size(202, 19);
            this.rbBalanceOnly.TabIndex = 142;
            this.rbBalanceOnly.TabStop = true;
            this.rbBalanceOnly.Text = "#OptionsPage_BalancesOfToday#";
            this.rbBalanceOnly.UseVisualStyleBackColor = true;
            // 
            // rbFiscalYrs
            // 
            this.rbFiscalYrs.AutoSize = true;
            this.rbFiscalYrs.Checked = true;
            this.rbFiscalYrs.Location = new System.Drawing.Point(16, 21);
            this.rbFiscalYrs.Margin = new System.Windows.Forms.Padding(2);
            this.rbFiscalYrs.Name = "rbFiscalYrs";
            this.rbFiscalYrs.Size = new System.Drawing.Size(196, 19);
            this.rbFiscalYrs.TabIndex = 140;
            this.rbFiscalYrs.TabStop = true;
            this.rbFiscalYrs.Text = "#OptionsPage_NumberOfYears#";
            this.rbFiscalYrs.UseVisualStyleBackColor = true;
            this.rbFiscalYrs.CheckedChanged += new System.EventHandler(this.rbFiscalYrs_CheckedChanged);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.cbFutureTxn);
            this.groupBox1.Controls.Add(this.dtpOBDate);
            this.groupBox1.Controls.Add(this.cbExportYear);
            this.groupBox1.Controls.Add(this.lblExportYearIntro);
            this.groupBox1.Controls.Add(this.rbFiscalYrs);
            this.groupBox1.Controls.Add(this.rbBalanceOnly);
            this.groupBox1.Location = new System.Drawing.Point(16, 39);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(672, 110);
            this.groupBox1.TabIndex = 139;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "#OptionsPage_OptionGroupTitle#";
            // 
            // cbFutureTxn
            // 
            this.cbFutureTxn.AutoSize = true;
            this.cbFutureTxn.Enabled = false;
            this.cbFutureTxn.Location = new System.Drawing.Point(35, 88);
            this.cbFutureTxn.Name = "cbFutureTxn";
            this.cbFutureTxn.Size = new System.Drawing.Size(165, 19);
            this.cbFutureTxn.TabIndex = 144;
            this.cbFutureTxn.Text = "#OptionsPage_FutureTxn#";
            this.cbFutureTxn.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.mtInfor);
            this.groupBox2.Controls.Add(this.MappingGrid);
            this.groupBox2.Location = new System.Drawing.Point(16, 156);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(672, 251);
            this.groupBox2.TabIndex = 145;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "#OptionsPage_RecordGroupTitle#";
            // 
            // dtpOBDate
            // 
            this.dtpOBDate.CustomFormat = "MM/dd/yyyy";
            this.dtpOBDate.Enabled = false;
            this.dtpOBDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
            this.dtpOBDate.Location = new System.Drawing.Point(218, 65);
            this.dtpOBDate.Name = "dtpOBDate";
            this.dtpOBDate.Size = new System.Drawing.Size(110, 23);
            this.dtpOBDate.TabIndex = 143;
            // 
            // mtInfor
            // 
            this.mtInfor.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(250)))), ((int)(((byte)(252)))));
            this.mtInfor.CausesValidation = false;
            this.mtInfor.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.mtInfor.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.INFORMATION;
            this.mtInfor.Location = new System.Drawing.Point(16, 176);
            this.mtInfor.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.mtInfor.MaximumSize = new System.Drawing.Size(800, 148);
            this.mtInfor.Message = "Message_NotSupportedFeatures";
            this.mtInfor.MinimumSize = new System.Drawing.Size(288, 48);
            this.mtInfor.Name = "mtInfor";
            this.mtInfor.Size = new System.Drawing.Size(646, 64);
            this.mtInfor.TabIndex = 133;
            this.mtInfor.TabStop = false;
            this.mtInfor.Visible = false;
            // 
            // S50CAOptionsPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblIntroChooseCompany);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.groupBox2);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "S50CAOptionsPage";
            this.Size = new System.Drawing.Size(906, 420);
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.DataGridView MappingGrid;
        private System.Windows.Forms.Label lblIntroChooseCompany;
        private System.Windows.Forms.Label lblExportYearIntro;
        private System.Windows.Forms.ComboBox cbExportYear;
        private MessageToast mtInfor;
        private System.Windows.Forms.RadioButton rbBalanceOnly;
        private System.Windows.Forms.RadioButton rbFiscalYrs;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
        private UserControls.DatePicker dtpOBDate;
        private System.Windows.Forms.CheckBox cbFutureTxn;
    }
}
