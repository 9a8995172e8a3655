/*
 * Shows a modal dialog that lists validation issues in a three-column grid and returns which
 * button the user chose. ShowForm fills the grid through PopulateGridWithIssues and sizes the
 * label and grid by whether continuing is allowed. It sets the buttons from the issue set's Allow
 * methods, builds the text for the Copy button, then blocks in ShowDialog. Each button handler
 * stores its choice in ReturnValue before closing, so closing the window any other way keeps the
 * Cancel value set in the constructor.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class frmValidationIssues : Form
    {
        #region Constants
        // #ValidationIssues_NoItems#,  #ValidationIssues_ColumnSeverity#,  #ValidationIssues_ColumnErrorCode#,  #ValidationIssues_ColumnDescription#    
        private const string GridColSeverity = "Severity";
        private const string GridColErrorCode = "ErrorCode";
        private const string GridColDescription = "Description";
        #endregion Constants

        #region Members
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// CheckDisposed:fields
        /// </summary>
        private bool _disposed = false;
        private System.Windows.Forms.Button btnWindowCancel;
        private System.Windows.Forms.Button btnWindowContinue;
        private System.Windows.Forms.Button btnWindowAbort;
        private System.Windows.Forms.Label lblExplanation;
        private System.Windows.Forms.Button btnWindowAbortWithPdf;
        private System.Windows.Forms.Button btnCopy;
        private DataGridView IssuesReportedGrid;
        #endregion Members

        #region Construction
        public ValidationIssueReturnValue ReturnValue { get; private set; }


        public frmValidationIssues()
        {
            InitializeComponent();

            // Set size of grid control columns
            FormatIssuesGridControl(IssuesReportedGrid,
                                    ResourceUtil.GetString("#ValidationIssues_NoItems#"));
            // This is the result when the dialog is dismissed without pressing one of the four
            // action buttons, for example through the title-bar close.
            ReturnValue = ValidationIssueReturnValue.Cancel;
        }
        #endregion Construction

        #region Public methods

        /// <summary>
        /// Holds the caption, a blank line and the issues' combined printable descriptions. It is
        /// rebuilt on each ShowForm call and copied as-is by the Copy button.
        /// </summary>
        private string _copyableMessage = string.Empty;
        /// <summary>
        /// formContinueExplanation is appended to the label only when continuing is allowed;
        /// otherwise it is ignored.
        /// </summary>
        public ValidationIssueReturnValue ShowForm(IValidationIssues validationIssues, string formCaption,
                                                   string formExplantion, string formContinueExplanation = "")
        {
            PopulateGridWithIssues(IssuesReportedGrid, validationIssues);

            Text = formCaption;
            lblExplanation.Text = formExplantion;

            // Both layouts keep the grid's bottom edge at 308 (62 + 246 and 39 + 269), just above
            // the button row at 312. Only the split of height between label and grid changes.
            if (validationIssues.AllowContinue())
            {
                // Make text area bigger, it'll be important
                lblExplanation.Text += "  " + formContinueExplanation;
                lblExplanation.Height = 38; // Magic number
                IssuesReportedGrid.Height = 246; // Magic number
                IssuesReportedGrid.Top = 62; // Magic number
            }
            else
            {
                lblExplanation.Height = 15; // Magic number
                IssuesReportedGrid.Height = 269; // Magic number
                IssuesReportedGrid.Top = 39; // Magic number
            }

            btnWindowAbort.Visible = validationIssues.AllowAbort();
            btnWindowAbort.Enabled = validationIssues.AllowAbort(); // Abort could be allowed but no items will attract a warning therefore can't abort
            btnWindowCancel.Enabled = validationIssues.AllowCancel();
            btnWindowContinue.Enabled = validationIssues.AllowContinue();

            // The PDF abort button is hidden, not just disabled, when it is not allowed, which
            // matches its designer default of invisible.
            btnWindowAbortWithPdf.Enabled = validationIssues.AllowAbortWithPdf();
            btnWindowAbortWithPdf.Visible = validationIssues.AllowAbortWithPdf();

            // Lines for the copyable data (FB10948).
            _copyableMessage = formCaption;
            _copyableMessage += Environment.NewLine + Environment.NewLine;
            _copyableMessage += validationIssues.CombinedPrintableDescriptions();

            ResourceUtil.UpdateControlsWithLocalizedText(this);
            // Blocks until a button handler or the window's own close dismisses the dialog;
            // ReturnValue then holds the outcome.
            ShowDialog();

            return ReturnValue;
        }

        /// <summary>
        /// Rebuilds the columns from scratch, so calling it again on the same grid still leaves
        /// exactly three columns and no rows.
        /// </summary>
        public void FormatIssuesGridControl(DataGridView issuesGrid, string noItemsText)
        {
            var theme = new SageBranding();
            theme.ApplyTheme(issuesGrid);

            // Clear down grid
            issuesGrid.Rows.Clear();
            issuesGrid.Columns.Clear();

            //#ValidationIssues_ColumnSeverity#,  #ValidationIssues_ColumnErrorCode#,  #ValidationIssues_ColumnDescription#            
            issuesGrid.Columns.Add(new DataGridViewTextBoxColumn { Name = GridColSeverity, HeaderText = ResourceUtil.GetString("#ValidationIssues_ColumnSeverity#") });
            issuesGrid.Columns.Add(new DataGridViewTextBoxColumn { Name = GridColErrorCode, HeaderText = ResourceUtil.GetString("#ValidationIssues_ColumnErrorCode#") });
            issuesGrid.Columns.Add(new DataGridViewTextBoxColumn { Name = GridColDescription, HeaderText = ResourceUtil.GetString("#ValidationIssues_ColumnDescription#") });

            // The lookups go by the Name constants, so all sizing below is skipped if any of the
            // three columns cannot be found.
            if ((issuesGrid.Columns[GridColSeverity] == null) || 
                (issuesGrid.Columns[GridColErrorCode] == null) ||
                (issuesGrid.Columns[GridColDescription] == null))
            {
                // Bug Fix FB10088. Controls not instantiated....
                return;
            }

            issuesGrid.Columns[GridColSeverity].Width = 80;
            issuesGrid.Columns[GridColErrorCode].Width = 80;
            // Severity and error code keep fixed 80-pixel widths, and the description fills the
            // remaining width.
            issuesGrid.Columns[GridColDescription].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;

            issuesGrid.Columns[GridColSeverity].DisplayIndex = 0;
            issuesGrid.Columns[GridColErrorCode].DisplayIndex = 1;
            issuesGrid.Columns[GridColDescription].DisplayIndex = 2;

            issuesGrid.Columns[GridColSeverity].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            issuesGrid.Columns[GridColSeverity].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;

            issuesGrid.Columns[GridColErrorCode].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter;
            issuesGrid.Columns[GridColErrorCode].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
        }


        /// <summary>
        /// Rows are added in three passes: errors, then warnings, then info. The grid is therefore
        /// grouped by severity whatever order the issues are stored in, and issues with any other
        /// severity are not listed.
        /// </summary>
        public void PopulateGridWithIssues(DataGridView issuesGrid, IValidationIssues validationIssues)
        {
            issuesGrid.Rows.Clear();
            PopulateGridWithIssuesOfSeverity(issuesGrid, validationIssues, StatusMessageSeverity.Error);
            PopulateGridWithIssuesOfSeverity(issuesGrid, validationIssues, StatusMessageSeverity.Warn);
            PopulateGridWithIssuesOfSeverity(issuesGrid, validationIssues, StatusMessageSeverity.Info);
            issuesGrid.Refresh();
        }

        /// <summary>
        /// Walks the whole issue collection on each call, so filling all three severities reads it
        /// three times. Within one severity, rows keep the collection's enumeration order.
        /// </summary>
        public void PopulateGridWithIssuesOfSeverity(DataGridView issuesGrid, IValidationIssues validationIssues, StatusMessageSeverity severity)
        {
            foreach (IValidationIssue issue in validationIssues.ListOfIssues().Values)
            {
                if (issue.Issue.Severity == severity)
                {
                    // Cell order matches the columns created in FormatIssuesGridControl: localized
                    // severity text, the error number as text, then the description.
                    issuesGrid.Rows.Add(new object[] { ResourceUtil.GetString(issue.Issue.SeverityMessage()), issue.ErrorNumber.ToStr(), issue.Issue.Description });
                }
            }
        }

        #endregion Public methods

        #region Private methods

        private void btnWindowAbort_Click(object sender, System.EventArgs e)
        {
            ReturnValue = ValidationIssueReturnValue.AbortAndQuit;
            Close();
        }

        private void btnWindowContinue_Click(object sender, System.EventArgs e)
        {
            ReturnValue = ValidationIssueReturnValue.Continue;
            Close();
        }

        private void btnWindowCancel_Click(object sender, System.EventArgs e)
        {
            ReturnValue = ValidationIssueReturnValue.Cancel;
            Close();
        }

        private void btnWindowAbortWithPdf_Click(object sender, System.EventArgs e)
        {
            ReturnValue = ValidationIssueReturnValue.AbortWithPdf;
            Close();
        }

        // copy.
        private void btnCopy_Click(object sender, System.EventArgs e)
        {
            // Copies the caption and issue descriptions prepared by the last ShowForm call.
            Clipboard.SetText(_copyableMessage);
        }
        #endregion Private methods

        #region Cleanup procedures
        /// <summary>
        /// The _disposed flag makes repeat calls skip disposing components, while the base Dispose
        /// still runs every time.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            //Check for Disposed Fields
            if (!_disposed)
            {
                //Dispose of Disposeable Fields
                if (disposing && (components != null))
                {
                    components.Dispose();
                }
            }
            //CheckDisposed: Mark as Disposed
            _disposed = true;
            base.Dispose(disposing);
        }

        /// <summary>
        /// In the designer layout, the buttons sit in one row at y 312, the two abort buttons start
        /// hidden, and the grid is read-only with single full-row selection. ShowForm later
        /// overrides the label height and the grid's height and top.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnWindowCancel = new System.Windows.Forms.Button();
            this.btnWindowContinue = new System.Windows.Forms.Button();
            this.btnWindowAbort = new System.Windows.Forms.Button();
            this.lblExplanation = new System.Windows.Forms.Label();
            this.btnWindowAbortWithPdf = new System.Windows.Forms.Button();
            this.btnCopy = new System.Windows.Forms.Button();
            this.IssuesReportedGrid = new System.Windows.Forms.DataGridView();
            ((System.ComponentModel.ISupportInitialize)(this.IssuesReportedGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // btnWindowCancel
            // 
            this.btnWindowCancel.BackColor = System.Drawing.SystemColors.Control;
            this.btnWindowCancel.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnWindowCancel.Location = new System.Drawing.Point(568, 312);
            this.btnWindowCancel.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.btnWindowCancel.Name = "btnWindowCancel";
            this.btnWindowCancel.Size = new System.Drawing.Size(75, 22);
            this.btnWindowCancel.TabIndex = 1;
            this.btnWindowCancel.Text = "#ValidationIssues_ButtonClose#";
            this.btnWindowCancel.UseVisualStyleBackColor = false;
            this.btnWindowCancel.Click += new System.EventHandler(this.btnWindowCancel_Click);
            // 
            // btnWindowContinue
            // 
            this.btnWindowContinue.BackColor = System.Drawing.SystemColors.Control;
            this.btnWindowContinue.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnWindowContinue.Location = new System.Drawing.Point(485, 312);
            this.btnWindowContinue.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.btnWindowContinue.Name = "btnWindowContinue";
            this.btnWindowContinue.Size = new System.Drawing.Size(75, 22);
            this.btnWindowContinue.TabIndex = 6;
            this.btnWindowContinue.Text = "#ValidationIssues_ButtonContinue#";
            this.btnWindowContinue.UseVisualStyleBackColor = false;
            this.btnWindowContinue.Click += new System.EventHandler(this.btnWindowContinue_Click);
            // 
            // btnWindowAbort
            // 
            this.btnWindowAbort.BackColor = System.Drawing.SystemColors.Control;
            this.btnWindowAbort.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnWindowAbort.Location = new System.Drawing.Point(353, 312);
            this.btnWindowAbort.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.btnWindowAbort.Name = "btnWindowAbort";
            this.btnWindowAbort.Size = new System.Drawing.Size(75, 22);
            this.btnWindowAbort.TabIndex = 5;
            this.btnWindowAbort.Text = "#ValidationIssues_ButtonAbort#";
            this.btnWindowAbort.UseVisualStyleBackColor = false;
            this.btnWindowAbort.Visible = false;
            this.btnWindowAbort.Click += new System.EventHandler(this.btnWindowAbort_Click);
            // 
            // lblExplanation
            // 
            this.lblExplanation.Location = new System.Drawing.Point(12, 13);
            this.lblExplanation.Name = "lblExplanation";
            this.lblExplanation.Size = new System.Drawing.Size(631, 38);
            this.lblExplanation.TabIndex = 40;
            this.lblExplanation.Text = "Errors and warnings have been found.";
            // 
            // btnWindowAbortWithPdf
            // 
            this.btnWindowAbortWithPdf.BackColor = System.Drawing.SystemColors.Control;
            this.btnWindowAbortWithPdf.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnWindowAbortWithPdf.Location = new System.Drawing.Point(252, 312);
            this.btnWindowAbortWithPdf.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.btnWindowAbortWithPdf.Name = "btnWindowAbortWithPdf";
            this.btnWindowAbortWithPdf.Size = new System.Drawing.Size(95, 22);
            this.btnWindowAbortWithPdf.TabIndex = 4;
            this.btnWindowAbortWithPdf.Text = "#ValidationIssues_ButtonAbortPdf#";
            this.btnWindowAbortWithPdf.UseVisualStyleBackColor = false;
            this.btnWindowAbortWithPdf.Visible = false;
            this.btnWindowAbortWithPdf.Click += new System.EventHandler(this.btnWindowAbortWithPdf_Click);
            // 
            // btnCopy
            // 
            this.btnCopy.BackColor = System.Drawing.SystemColors.Control;
            this.btnCopy.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCopy.Location = new System.Drawing.Point(12, 312);
            this.btnCopy.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.btnCopy.Name = "btnCopy";
            this.btnCopy.Size = new System.Drawing.Size(75, 22);
            this.btnCopy.TabIndex = 3;
            this.btnCopy.Text = "#ValidationIssues_ButtonCopy#";
            this.btnCopy.UseVisualStyleBackColor = false;
            this.btnCopy.Click += new System.EventHandler(this.btnCopy_Click);
            // 
            // IssuesReportedGrid
            // 
            this.IssuesReportedGrid.AllowUserToAddRows = false;
            this.IssuesReportedGrid.AllowUserToDeleteRows = false;
            this.IssuesReportedGrid.AllowUserToResizeRows = false;
            this.IssuesReportedGrid.BackgroundColor = System.Drawing.Color.White;
            this.IssuesReportedGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.IssuesReportedGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.IssuesReportedGrid.Location = new System.Drawing.Point(12, 62);
            this.IssuesReportedGrid.MultiSelect = false;
            this.IssuesReportedGrid.Name = "IssuesReportedGrid";
            this.IssuesReportedGrid.ReadOnly = true;
            this.IssuesReportedGrid.RowHeadersVisible = false;
            this.IssuesReportedGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.IssuesReportedGrid.ShowEditingIcon = false;
            this.IssuesReportedGrid.Size = new System.Drawing.Size(631, 246);
            this.IssuesReportedGrid.TabIndex = 2;
            // 
            // frmValidationIssues
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(655, 341);
            this.Controls.Add(this.IssuesReportedGrid);
            this.Controls.Add(this.btnCopy);
            this.Controls.Add(this.btnWindowAbortWithPdf);
            this.Controls.Add(this.lblExplanation);
            this.Controls.Add(this.btnWindowAbort);
            this.Controls.Add(this.btnWindowCancel);
            this.Controls.Add(this.btnWindowContinue);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmValidationIssues";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Validation Issues Found";
            ((System.ComponentModel.ISupportInitialize)(this.IssuesReportedGrid)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion Cleanup procedures
    }
}
