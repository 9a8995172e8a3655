using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    partial class S50CASBCPEmployeePage
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

        private DataGridView MappingGrid;

        private System.Windows.Forms.Label lblIntroSelectEmployee;

        private System.Windows.Forms.Label lblRecordTitle;

        private MessageToast mtInfor;
        #region Component Designer generated code

        private System.Windows.Forms.CheckBox cbInactive;
        private System.Windows.Forms.CheckBox cbYTD;
        private System.Windows.Forms.Button btnSelectAll;
        private System.Windows.Forms.Button btnClearAll;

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



        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblRecordTitle = new System.Windows.Forms.Label();
            this.MappingGrid = new System.Windows.Forms.DataGridView();
            this.lblIntroSelectEmployee = new System.Windows.Forms.Label();
            this.mtInfor = new MessageToast();
            this.cbInactive = new System.Windows.Forms.CheckBox();
            this.cbYTD = new System.Windows.Forms.CheckBox();
            this.btnSelectAll = new System.Windows.Forms.Button();
            this.btnClearAll = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // lblRecordTitle
            // 
            this.lblRecordTitle.AutoSize = true;
            this.lblRecordTitle.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRecordTitle.Location = new System.Drawing.Point(16, 50);
            this.lblRecordTitle.Name = "lblRecordTitle";
            this.lblRecordTitle.Size = new System.Drawing.Size(202, 15);
            this.lblRecordTitle.TabIndex = 135;
            this.lblRecordTitle.Text = "#EmployeePage_RecordsToExport#";
            // 
            // MappingGrid
            // 
            this.MappingGrid.AllowUserToAddRows = false;
            this.MappingGrid.AllowUserToDeleteRows = false;
            this.MappingGrid.AllowUserToResizeRows = false;
            this.MappingGrid.BackgroundColor = System.Drawing.Color.White;
            this.MappingGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.MappingGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.MappingGrid.Location = new System.Drawing.Point(19, 67);
            this.MappingGrid.Margin = new System.Windows.Forms.Padding(2);
            this.MappingGrid.MultiSelect = false;
            this.MappingGrid.Name = "MappingGrid";
            this.MappingGrid.RowHeadersVisible = false;
            this.MappingGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.MappingGrid.ShowEditingIcon = false;
            this.MappingGrid.Size = new System.Drawing.Size(729, 202);
            this.MappingGrid.TabIndex = 132;
            this.MappingGrid.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.MappingGrid_CellClick);
            this.MappingGrid.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.MappingGrid_CellFormatting);
            // 
            // lblIntroSelectEmployee
            // 
            this.lblIntroSelectEmployee.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblIntroSelectEmployee.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblIntroSelectEmployee.Location = new System.Drawing.Point(13, 15);
            this.lblIntroSelectEmployee.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblIntroSelectEmployee.Name = "lblIntroSelectEmployee";
            this.lblIntroSelectEmployee.Size = new System.Drawing.Size(649, 22);
            this.lblIntroSelectEmployee.TabIndex = 131;
            this.lblIntroSelectEmployee.Text = "#EmployeePage_Intro#";
            this.lblIntroSelectEmployee.UseMnemonic = false;
            // 
            // mtInfor
            // 
            this.mtInfor.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(240)))));
            this.mtInfor.CausesValidation = false;
            this.mtInfor.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.mtInfor.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.Alert;
            this.mtInfor.Location = new System.Drawing.Point(19, 318);
            this.mtInfor.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.mtInfor.MaximumSize = new System.Drawing.Size(800, 148);
            this.mtInfor.Message = "EmployeePage_EmployeeMissingInfo";
            this.mtInfor.MinimumSize = new System.Drawing.Size(288, 48);
            this.mtInfor.Name = "mtInfor";
            this.mtInfor.Size = new System.Drawing.Size(729, 64);
            this.mtInfor.TabIndex = 133;
            this.mtInfor.Visible = false;
            // 
            // cbInactive
            // 
            this.cbInactive.AutoSize = true;
            this.cbInactive.Location = new System.Drawing.Point(291, 47);
            this.cbInactive.Name = "cbInactive";
            this.cbInactive.Size = new System.Drawing.Size(203, 19);
            this.cbInactive.TabIndex = 136;
            this.cbInactive.Text = "#EmployeePage_IncludeInactive#";
            this.cbInactive.UseVisualStyleBackColor = true;
            this.cbInactive.CheckedChanged += new System.EventHandler(this.cbInactive_CheckedChanged);
            // 
            // cbYTD
            // 
            this.cbYTD.AutoSize = true;
            this.cbYTD.Location = new System.Drawing.Point(488, 47);
            this.cbYTD.Name = "cbYTD";
            this.cbYTD.Size = new System.Drawing.Size(208, 19);
            this.cbYTD.TabIndex = 137;
            this.cbYTD.Text = "#EmployeePage_IncludeYTDOnly#";
            this.cbYTD.UseVisualStyleBackColor = true;
            this.cbYTD.CheckedChanged += new System.EventHandler(this.cbYTD_CheckedChanged);
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.Location = new System.Drawing.Point(19, 275);
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Size = new System.Drawing.Size(75, 23);
            this.btnSelectAll.TabIndex = 138;
            this.btnSelectAll.Text = "#EmployeePage_SelectAll#";
            this.btnSelectAll.UseVisualStyleBackColor = true;
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // btnClearAll
            // 
            this.btnClearAll.Location = new System.Drawing.Point(100, 275);
            this.btnClearAll.Name = "btnClearAll";
            this.btnClearAll.Size = new System.Drawing.Size(75, 23);
            this.btnClearAll.TabIndex = 139;
            this.btnClearAll.Text = "#EmployeePage_ClearAll#";
            this.btnClearAll.UseVisualStyleBackColor = true;
            this.btnClearAll.Click += new System.EventHandler(this.btnClearAll_Click);
            // 
            // S50CASBCPEmployeePage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.btnClearAll);
            this.Controls.Add(this.btnSelectAll);
            this.Controls.Add(this.cbYTD);
            this.Controls.Add(this.cbInactive);
            this.Controls.Add(this.lblRecordTitle);
            this.Controls.Add(this.mtInfor);
            this.Controls.Add(this.MappingGrid);
            this.Controls.Add(this.lblIntroSelectEmployee);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "S50CASBCPEmployeePage";
            this.Size = new System.Drawing.Size(906, 408);
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}
