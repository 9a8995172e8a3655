/*
 * Shows a borderless form where the user edits one mapper's mappings in a grid. For the mapper
 * named "Control Account", it blocks confirmation while two or more rows map to the same target.
 * The constructor stores the mapper and the starting filter. The Load handler builds a
 * NewMappingGrid over the DataGridView, fills it, validates it, and only then subscribes to its
 * value changes. After that, each edit and each filter switch runs ValidateMapping again, and that
 * method shows or hides the error toast. OK writes the grid back through UpdateMapping only while
 * no toast is visible; Cancel just closes the form without calling UpdateMapping.
 */
using Sage.UK.ZALVADOR.ELRIVEX.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class S50CACheckMappingPopup : Form
    {
        /// <summary>
        /// The mapper being edited. Its Name chooses whether the duplicate check runs and whether a
        /// copy of its Mappings is handed to the grid.
        /// </summary>
        private IGenericMapper Mapper { get; set; }
        private NewMappingGrid Grid { get; set; }
        /// <summary>
        /// Cleared while the radio handler repopulates the grid, so that OnMappingValueChanged
        /// skips validation until Populate has finished.
        /// </summary>
        private bool GridIsPopulated = false;

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button nextButton;
        private System.Windows.Forms.Button closeButton;
        private System.Windows.Forms.Panel Panel;
        private System.Windows.Forms.DataGridView MappingGrid;
        private System.Windows.Forms.Label Banner;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label Caption;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.RadioButton rbAll;
        private System.Windows.Forms.Label lblDisplay;
        private System.Windows.Forms.RadioButton rbNotMapped;
        private MessageToast messageToast;

        /// <summary>
        /// The mapper is passed by ref but is only stored here. Setting rbNotMapped to true fires
        /// rbNotMapped_CheckedChanged, which returns early because Grid is still null until Load
        /// runs.
        /// </summary>
        public S50CACheckMappingPopup(string captionText, string bannerText, ref IGenericMapper mapper, bool showUnmappedItemsOnly)
        {
            InitializeComponent();

            this.Caption.Text = captionText;
            this.Banner.Text = bannerText;
            this.Mapper = mapper;

            this.rbAll.Checked = !showUnmappedItemsOnly;
            this.rbNotMapped.Checked = showUnmappedItemsOnly;

            this.MappingGrid.CellEnter += new DataGridViewCellEventHandler(mappingGrid_CellEnter);
        }

        /// <summary>
        /// Opens combo-box cells at once: entering a cell in a DataGridViewComboBoxColumn starts
        /// editing and drops its list down, so one click shows the choices. isValidCell rules out
        /// header positions, which have index -1.
        /// </summary>
        private void mappingGrid_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            bool isValidCell = e.RowIndex != -1 && e.ColumnIndex != -1;

            var gridView = sender as DataGridView;
            if (gridView.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn && isValidCell)
            {
                gridView.BeginEdit(true);
                ((ComboBox)gridView.EditingControl).DroppedDown = true;
            }
        }

        private void closeButton_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Redraws the 1 px border and resizes Panel on every paint so it fills the width inside
        /// that border. For example, the 594-wide form gives a 592-wide panel at (1, 37), 380 high.
        /// </summary>
        private void S50CACheckMappingPopup_Paint(object sender, PaintEventArgs e)
        {
            ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.FromArgb(255, 203, 205, 208), ButtonBorderStyle.Solid);
            Panel.Location = new Point(1, 37);
            Panel.Size = new System.Drawing.Size(this.Width - 2, 380);
        }

        private void S50CACheckMappingPopup_Load(object sender, EventArgs e)
        {
            // For the Control Account mapper, some mappings loaded has been modified by previous rule processors during WIP export,
            // therefore adding user mappings onto the normal mappings may return unpredictable results. As a result, we're
            // removing the default mappings and relying on the user mappings.
            if (string.Compare("Control Account", Mapper.Name, true) == 0)
            {
                // The fourth argument gives NewMappingGrid a separate dictionary of the mapper's
                // current pairs; every other mapper passes null here.
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier(), CopyDefaultMapping(Mapper));
            }
            else
            {
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier(), null);
            }
            
            // The filter must be set before Populate. The event is subscribed only after the first
            // fill, so the initial population goes through no OnMappingValueChanged handler.
            Grid.UnmappedItemsOnly = this.rbNotMapped.Checked;
            Grid.Populate();
            this.GridIsPopulated = true;
            ValidateMapping();

            Grid.MappingValueChanged += OnMappingValueChanged;

            this.UpdateControlsWithLocalizedText();
        }

        private void nextButton_Click(object sender, EventArgs e)
        {
            // The visible toast acts as the validation result. While a duplicate error shows, OK
            // does nothing; otherwise the edits are written back and the form closes.
            if (this.messageToast.Visible == false)
            {
                Grid.UpdateMapping();
                this.Close();
            }
        }

        /// <summary>
        /// The "All" button has no handler, but checking it unchecks rbNotMapped, so this handler
        /// covers both directions. The toast is hidden first, and ValidateMapping shows it again if
        /// duplicates remain after repopulating.
        /// </summary>
        private void rbNotMapped_CheckedChanged(object sender, EventArgs e)
        {
            messageToast.Visible = false;
            GridIsPopulated = false;
            if (Grid == null) return;
            Grid.UnmappedItemsOnly = rbNotMapped.Checked;
            Grid.Populate();
            this.GridIsPopulated = true;
            ValidateMapping();
        }

        private void OnMappingValueChanged(object sender, IMappingRowItem rowitem)
        {
            if (GridIsPopulated) ValidateMapping();
        }

        /// <summary>
        /// Builds a new dictionary holding the same key and value objects. Adding or removing
        /// entries in mapper.Mappings later does not change the copy. Empty Mappings yield an empty
        /// dictionary.
        /// </summary>
        private Dictionary<IIndexItem, IIndexItem> CopyDefaultMapping(IGenericMapper mapper)
        {
            var defaultMapping = new Dictionary<IIndexItem, IIndexItem>();
            foreach (var item in mapper.Mappings.Keys)
            {
                defaultMapping[item] = mapper.Mappings[item];
            }
            return defaultMapping;
        }

        /// <summary>
        /// This method verifies if a Control Account has been mapped to more than once 
        /// </summary>
        private bool ValidateMapping()
        {
            if (Grid == null)
            {
                return true;
            }

            // Only the mapper named "Control Account", compared ignoring case, is checked; any
            // other mapper returns true and leaves the toast as it is.
            if (string.Compare("Control Account", Mapper.Name, true) == 0 && Grid.GridMapping != null)
            {
                // Groups grid rows by target value and keeps the targets chosen more than once.
                // For example, A→X, B→X and C→Y leave one group, X with a count of 2.
                var duplicateMappings = (from item in Grid.GridMapping
                                         group item by item.Value into duplicates
                                         select new { ItemKey = duplicates.Key, Count = duplicates.Count() } into dups where dups.Count > 1 select dups).ToList();

                var sb = new System.Text.StringBuilder();
                if (duplicateMappings != null && duplicateMappings.Count > 0)
                {
                    for (int i = 0; i < duplicateMappings.Count(); i++)
                    {
                        // A target whose Key is "UNMAPPED" (case-sensitive match) is skipped, so
                        // many unmapped rows do not count as a duplicate.
                        if (string.Compare("UNMAPPED", duplicateMappings.ElementAt(i).ItemKey.Key) != 0)
                        {
                            // Lists only the text before the first '-' in the target's
                            // Description, trimmed: "1100 - Debtors" becomes "1100".
                            sb.Append(duplicateMappings.ElementAt(i).ItemKey.Description.Split(new char[] { '-' }, System.StringSplitOptions.None)[0].Trim());
                            // A separator is added whenever another group follows. For groups [X,
                            // UNMAPPED] the text is therefore "X, ".
                            if ((i + 1) < duplicateMappings.Count())
                            {
                                sb.AppendFormat(", ");
                            }
                        }
                    }
                }

                // Any listed duplicate shows the error toast with the names appended to the
                // message token and logs them, which makes nextButton_Click refuse to close.
                if (!string.IsNullOrEmpty(sb.ToString()))
                {
                    this.messageToast.InfoType = MessageType.ERROR;
                    this.messageToast.Visible = true;
                    this.messageToast.Message = "#MappingGrid_ControlAccountValidationError#" + sb.ToString();
                    Status.Debug("Control Account Mapping", sb.ToString());
                    return false;
                }
                else
                {
                    this.messageToast.Visible = false;
                }
            }
            return true;
        }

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

        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.nextButton = new System.Windows.Forms.Button();
            this.closeButton = new System.Windows.Forms.Button();
            this.Panel = new System.Windows.Forms.Panel();
            this.messageToast = new Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast();
            this.panel1 = new System.Windows.Forms.Panel();
            this.rbNotMapped = new System.Windows.Forms.RadioButton();
            this.rbAll = new System.Windows.Forms.RadioButton();
            this.lblDisplay = new System.Windows.Forms.Label();
            this.MappingGrid = new System.Windows.Forms.DataGridView();
            this.Banner = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.Caption = new System.Windows.Forms.Label();
            this.Panel.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // nextButton
            // 
            this.nextButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.nextButton.BackColor = System.Drawing.Color.FromArgb(37, 91, 199);
            this.nextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup;
            this.nextButton.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.nextButton.ForeColor = System.Drawing.Color.White;
            this.nextButton.Location = new System.Drawing.Point(413, 387);
            this.nextButton.Name = "nextButton";
            this.nextButton.Size = new System.Drawing.Size(75, 23);
            this.nextButton.TabIndex = 140;
            this.nextButton.Text = "OK";
            this.nextButton.UseVisualStyleBackColor = false;
            this.nextButton.Click += new System.EventHandler(this.nextButton_Click);
            // 
            // closeButton
            // 
            this.closeButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.closeButton.BackColor = System.Drawing.SystemColors.ActiveBorder;
            this.closeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.closeButton.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.closeButton.Location = new System.Drawing.Point(494, 387);
            this.closeButton.Name = "closeButton";
            this.closeButton.Size = new System.Drawing.Size(75, 23);
            this.closeButton.TabIndex = 141;
            this.closeButton.Text = "Cancel";
            this.closeButton.UseVisualStyleBackColor = false;
            this.closeButton.Click += new System.EventHandler(this.closeButton_Click);
            // 
            // Panel
            // 
            this.Panel.BackColor = System.Drawing.Color.White;
            this.Panel.Controls.Add(this.messageToast);
            this.Panel.Controls.Add(this.panel1);
            this.Panel.Controls.Add(this.lblDisplay);
            this.Panel.Controls.Add(this.MappingGrid);
            this.Panel.Controls.Add(this.Banner);
            this.Panel.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Panel.Location = new System.Drawing.Point(1, 37);
            this.Panel.Name = "Panel";
            this.Panel.Size = new System.Drawing.Size(578, 381);
            this.Panel.TabIndex = 139;
            // 
            // messageToast
            // 
            this.messageToast.BackColor = System.Drawing.Color.FromArgb(255, 249, 240);
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.WARNING;
            this.messageToast.Location = new System.Drawing.Point(8, 293);
            this.messageToast.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.messageToast.MaximumSize = new System.Drawing.Size(800, 148);
            this.messageToast.MinimumSize = new System.Drawing.Size(288, 48);
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new System.Drawing.Size(560, 48);
            this.messageToast.TabIndex = 137;
            this.messageToast.Visible = false;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.rbNotMapped);
            this.panel1.Controls.Add(this.rbAll);
            this.panel1.Location = new System.Drawing.Point(73, 51);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(225, 24);
            this.panel1.TabIndex = 136;
            // 
            // rbNotMapped
            // 
            this.rbNotMapped.AutoSize = true;
            this.rbNotMapped.Location = new System.Drawing.Point(96, 3);
            this.rbNotMapped.Name = "rbNotMapped";
            this.rbNotMapped.Size = new System.Drawing.Size(223, 24);
            this.rbNotMapped.TabIndex = 1;
            this.rbNotMapped.TabStop = true;
            this.rbNotMapped.Text = "#MappingGrid_NotMapped#";
            this.rbNotMapped.UseVisualStyleBackColor = true;
            this.rbNotMapped.CheckedChanged += new System.EventHandler(this.rbNotMapped_CheckedChanged);
            // 
            // rbAll
            // 
            this.rbAll.AutoSize = true;
            this.rbAll.Location = new System.Drawing.Point(3, 3);
            this.rbAll.Name = "rbAll";
            this.rbAll.Size = new System.Drawing.Size(160, 24);
            this.rbAll.TabIndex = 0;
            this.rbAll.TabStop = true;
            this.rbAll.Text = "#MappingGrid_All#";
            this.rbAll.UseVisualStyleBackColor = true;
            // 
            // lblDisplay
            // 
            this.lblDisplay.AutoSize = true;
            this.lblDisplay.Location = new System.Drawing.Point(8, 55);
            this.lblDisplay.Name = "lblDisplay";
            this.lblDisplay.Size = new System.Drawing.Size(170, 20);
            this.lblDisplay.TabIndex = 135;
            this.lblDisplay.Text = "#MappingGrid_Display#";
            // 
            // MappingGrid
            // 
            this.MappingGrid.AllowUserToAddRows = false;
            this.MappingGrid.AllowUserToDeleteRows = false;
            this.MappingGrid.AllowUserToResizeRows = false;
            this.MappingGrid.BackgroundColor = System.Drawing.Color.White;
            this.MappingGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.MappingGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
            this.MappingGrid.Location = new System.Drawing.Point(8, 80);
            this.MappingGrid.Margin = new System.Windows.Forms.Padding(2);
            this.MappingGrid.MultiSelect = false;
            this.MappingGrid.Name = "MappingGrid";
            this.MappingGrid.RowHeadersVisible = false;
            this.MappingGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.MappingGrid.ShowEditingIcon = false;
            this.MappingGrid.Size = new System.Drawing.Size(560, 207);
            this.MappingGrid.TabIndex = 134;
            // 
            // Banner
            // 
            this.Banner.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Banner.ForeColor = System.Drawing.Color.FromArgb(13, 17, 27);
            this.Banner.Location = new System.Drawing.Point(6, 10);
            this.Banner.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.Banner.Name = "Banner";
            this.Banner.Size = new System.Drawing.Size(557, 38);
            this.Banner.TabIndex = 133;
            this.Banner.Text = "Banner Text Here";
            this.Banner.UseMnemonic = false;
            // 
            // label1
            // 
            this.label1.BackColor = System.Drawing.Color.FromArgb(203, 205, 208);
            this.label1.Location = new System.Drawing.Point(-1, 418);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(580, 1);
            this.label1.TabIndex = 138;
            // 
            // Caption
            // 
            this.Caption.AutoSize = true;
            this.Caption.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Caption.ForeColor = System.Drawing.Color.FromArgb(118, 122, 131);
            this.Caption.Location = new System.Drawing.Point(9, 10);
            this.Caption.Name = "Caption";
            this.Caption.Size = new System.Drawing.Size(61, 20);
            this.Caption.TabIndex = 142;
            this.Caption.Text = "Caption";
            // 
            // S50CACheckMappingPopup
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 18F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(244, 245, 248);
            this.ClientSize = new System.Drawing.Size(594, 413);
            this.Controls.Add(this.Caption);
            this.Controls.Add(this.nextButton);
            this.Controls.Add(this.closeButton);
            this.Controls.Add(this.Panel);
            this.Controls.Add(this.label1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "S50CACheckMappingPopup";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "MappingGrid";
            this.Load += new System.EventHandler(this.S50CACheckMappingPopup_Load);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.S50CACheckMappingPopup_Paint);
            this.Panel.ResumeLayout(false);
            this.Panel.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

    }
}
