using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.XMLImport;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    partial class frmTrialBalances
    {
        private enum GridColumns
        {
            IconColumn = 0,
            RefColumn =1,
            NameColumn =2,
            DebitColumn=3,
            CreditColumn=4
        };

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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmTrialBalances));
            this.Caption = new System.Windows.Forms.Label();
            this.pnlBackground = new System.Windows.Forms.Panel();
            this.BannerTarget = new System.Windows.Forms.Label();
            this.TrialBalanceTargetGrid = new System.Windows.Forms.DataGridView();
            this.TrialBalanceSourceGrid = new System.Windows.Forms.DataGridView();
            this.BannerSource = new System.Windows.Forms.Label();
            this.imageList = new System.Windows.Forms.ImageList(this.components);
            this.picMatch = new System.Windows.Forms.PictureBox();
            this.lblMatch = new System.Windows.Forms.Label();
            this.GrandTotalsWarningLabel = new System.Windows.Forms.Label();
            this.picInfo = new System.Windows.Forms.PictureBox();
            this.pnlBackground.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.TrialBalanceTargetGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TrialBalanceSourceGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMatch)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picInfo)).BeginInit();
            this.SuspendLayout();
            // 
            // Caption
            // 
            this.Caption.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Caption.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(118)))), ((int)(((byte)(122)))), ((int)(((byte)(131)))));
            this.Caption.Location = new System.Drawing.Point(10, 12);
            this.Caption.Name = "Caption";
            this.Caption.Size = new System.Drawing.Size(404, 16);
            this.Caption.TabIndex = 134;
            this.Caption.Text = "These are the trial balances read from both the source and target.";
            // 
            // pnlBackground
            // 
            this.pnlBackground.BackColor = System.Drawing.Color.White;
            this.pnlBackground.Controls.Add(this.BannerTarget);
            this.pnlBackground.Controls.Add(this.TrialBalanceTargetGrid);
            this.pnlBackground.Controls.Add(this.TrialBalanceSourceGrid);
            this.pnlBackground.Controls.Add(this.BannerSource);
            this.pnlBackground.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.pnlBackground.Location = new System.Drawing.Point(1, 37);
            this.pnlBackground.Name = "pnlBackground";
            this.pnlBackground.Size = new System.Drawing.Size(981, 408);
            this.pnlBackground.TabIndex = 135;
            // 
            // BannerTarget
            // 
            this.BannerTarget.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BannerTarget.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(13)))), ((int)(((byte)(17)))), ((int)(((byte)(27)))));
            this.BannerTarget.Location = new System.Drawing.Point(543, 10);
            this.BannerTarget.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.BannerTarget.Name = "BannerTarget";
            this.BannerTarget.Size = new System.Drawing.Size(388, 22);
            this.BannerTarget.TabIndex = 138;
            this.BannerTarget.Text = "Target Trial Balance";
            this.BannerTarget.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.BannerTarget.UseMnemonic = false;
            // 
            // TrialBalanceTargetGrid
            // 
            this.TrialBalanceTargetGrid.AllowUserToAddRows = false;
            this.TrialBalanceTargetGrid.AllowUserToDeleteRows = false;
            this.TrialBalanceTargetGrid.AllowUserToResizeColumns = false;
            this.TrialBalanceTargetGrid.AllowUserToResizeRows = false;
            this.TrialBalanceTargetGrid.BackgroundColor = System.Drawing.Color.White;
            this.TrialBalanceTargetGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.TrialBalanceTargetGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.TrialBalanceTargetGrid.Location = new System.Drawing.Point(497, 34);
            this.TrialBalanceTargetGrid.Margin = new System.Windows.Forms.Padding(2, 2, 2, 2);
            this.TrialBalanceTargetGrid.Name = "TrialBalanceTargetGrid";
            this.TrialBalanceTargetGrid.RowHeadersVisible = false;
            this.TrialBalanceTargetGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.TrialBalanceTargetGrid.ShowEditingIcon = false;
            this.TrialBalanceTargetGrid.Size = new System.Drawing.Size(480, 355);
            this.TrialBalanceTargetGrid.TabIndex = 137;
            this.TrialBalanceTargetGrid.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.TrialBalanceTargetGrid_RowEnter);
            // 
            // TrialBalanceSourceGrid
            // 
            this.TrialBalanceSourceGrid.AllowUserToAddRows = false;
            this.TrialBalanceSourceGrid.AllowUserToDeleteRows = false;
            this.TrialBalanceSourceGrid.AllowUserToResizeColumns = false;
            this.TrialBalanceSourceGrid.AllowUserToResizeRows = false;
            this.TrialBalanceSourceGrid.BackgroundColor = System.Drawing.Color.White;
            this.TrialBalanceSourceGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.TrialBalanceSourceGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.TrialBalanceSourceGrid.Location = new System.Drawing.Point(5, 34);
            this.TrialBalanceSourceGrid.Margin = new System.Windows.Forms.Padding(2, 2, 2, 2);
            this.TrialBalanceSourceGrid.Name = "TrialBalanceSourceGrid";
            this.TrialBalanceSourceGrid.RowHeadersVisible = false;
            this.TrialBalanceSourceGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.TrialBalanceSourceGrid.ShowEditingIcon = false;
            this.TrialBalanceSourceGrid.Size = new System.Drawing.Size(480, 355);
            this.TrialBalanceSourceGrid.TabIndex = 136;
            this.TrialBalanceSourceGrid.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.TrialBalanceSourceGrid_RowEnter);
            // 
            // BannerSource
            // 
            this.BannerSource.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BannerSource.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(13)))), ((int)(((byte)(17)))), ((int)(((byte)(27)))));
            this.BannerSource.Location = new System.Drawing.Point(45, 10);
            this.BannerSource.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.BannerSource.Name = "BannerSource";
            this.BannerSource.Size = new System.Drawing.Size(388, 22);
            this.BannerSource.TabIndex = 135;
            this.BannerSource.Text = "Source Trial Balance";
            this.BannerSource.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.BannerSource.UseMnemonic = false;
            // 
            // imageList
            // 
            this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
            this.imageList.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList.Images.SetKeyName(0, "Warning.png");
            this.imageList.Images.SetKeyName(1, "Cross.png");
            // 
            // picMatch
            // 
            this.picMatch.ErrorImage = null;
            this.picMatch.InitialImage = ((System.Drawing.Image)(resources.GetObject("picMatch.InitialImage")));
            this.picMatch.Location = new System.Drawing.Point(829, 12);
            this.picMatch.Name = "picMatch";
            this.picMatch.Size = new System.Drawing.Size(16, 16);
            this.picMatch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picMatch.TabIndex = 136;
            this.picMatch.TabStop = false;
            // 
            // lblMatch
            // 
            this.lblMatch.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMatch.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(118)))), ((int)(((byte)(122)))), ((int)(((byte)(131)))));
            this.lblMatch.Location = new System.Drawing.Point(849, 12);
            this.lblMatch.Name = "lblMatch";
            this.lblMatch.Size = new System.Drawing.Size(129, 16);
            this.lblMatch.TabIndex = 137;
            this.lblMatch.Text = "Balances don\'t match";
            this.lblMatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // GrandTotalsWarningLabel
            // 
            this.GrandTotalsWarningLabel.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.GrandTotalsWarningLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(118)))), ((int)(((byte)(122)))), ((int)(((byte)(131)))));
            this.GrandTotalsWarningLabel.Location = new System.Drawing.Point(31, 458);
            this.GrandTotalsWarningLabel.Name = "GrandTotalsWarningLabel";
            this.GrandTotalsWarningLabel.Size = new System.Drawing.Size(958, 23);
            this.GrandTotalsWarningLabel.TabIndex = 139;
            this.GrandTotalsWarningLabel.Text = "The balances match. However the source and target grand totals may differ, depend" +
    "ing on how the debit and credit distribution has been migrated. ";
            this.GrandTotalsWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // picInfo
            // 
            this.picInfo.ErrorImage = null;
            this.picInfo.Image = ((System.Drawing.Image)(resources.GetObject("picInfo.Image")));
            this.picInfo.InitialImage = null;
            this.picInfo.Location = new System.Drawing.Point(11, 461);
            this.picInfo.Name = "picInfo";
            this.picInfo.Size = new System.Drawing.Size(16, 16);
            this.picInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picInfo.TabIndex = 138;
            this.picInfo.TabStop = false;
            // 
            // frmTrialBalances
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(244)))), ((int)(((byte)(245)))), ((int)(((byte)(248)))));
            this.ClientSize = new System.Drawing.Size(984, 493);
            this.Controls.Add(this.GrandTotalsWarningLabel);
            this.Controls.Add(this.picInfo);
            this.Controls.Add(this.lblMatch);
            this.Controls.Add(this.picMatch);
            this.Controls.Add(this.pnlBackground);
            this.Controls.Add(this.Caption);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmTrialBalances";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Source And Target Trial Balances";
            this.pnlBackground.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.TrialBalanceTargetGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TrialBalanceSourceGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMatch)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picInfo)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Label Caption;
        private Panel pnlBackground;
        private Label BannerSource;
        private DataGridView TrialBalanceTargetGrid;
        private DataGridView TrialBalanceSourceGrid;
        private Label BannerTarget;
        private ImageList imageList;
        private PictureBox picMatch;
        private Label lblMatch;
        private Label GrandTotalsWarningLabel;
        private PictureBox picInfo;
    }
}
