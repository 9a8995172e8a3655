using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System.Drawing;
using Sage.CA.ZALVADOR.S50.Migration.S50.Properties;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.UserControls
{
    /// <summary>
    /// Raised after the filter changes or a mapping value changes, with no arguments.
    /// </summary>
    public delegate void ResultsChangedEvent();

    public class S50CAMappingResultControl : UserControl
    {
        public event ResultsChangedEvent ResultsChanged;
        public string Message { set { messageToast.Message = value; } }
        public MessageType MessageType { set { messageToast.InfoType = value; } }

        private bool GridIsPopulated = false;

        private IContainer components;
        private Label Banner;
        private Label lblDisplay;
        private RadioButton rbAll;
        private RadioButton rbNotMapped;
        private DataGridView MappingGrid;
        private MessageToast messageToast;
        private InfoBubble ibBannerDesc;

        /// <summary>
        /// CTOR that receives a generic mapper and sets up the UI accordingly.
        /// </summary>
        /// <param name="bannerText">Text to show on UI</param>
        /// <param name="bannerDesc"></param>
        /// <param name="mapper">Mapper that contains the mapping data.</param>
        /// <param name="showUnmappedItemsOnly">Show unmapped items only?</param>
        public S50CAMappingResultControl(string bannerText, string bannerDesc, IGenericMapper mapper, bool showUnmappedItemsOnly)
        {
            InitializeComponent();
            Banner.Text = bannerText;
            ibBannerDesc.ToolTipText = bannerDesc;

            // The banner is auto-sized, so the info bubble is placed by measuring the actual text
            // width; e.g. banner at X 16 with text 106 pixels wide puts the bubble at X 122.
            int bannerTextWidth = Convert.ToInt32(TextRenderer.MeasureText(Banner.Text, new Font(Banner.Font.FontFamily, Banner.Font.Size, Banner.Font.Style)).Width);
            ibBannerDesc.Location = new Point(Banner.Location.X + bannerTextWidth, ibBannerDesc.Location.Y);

            Mapper = mapper;
            rbAll.Checked = !showUnmappedItemsOnly;
            rbNotMapped.Checked = showUnmappedItemsOnly;
            MappingGrid.CellEnter += mappingGrid_CellEnter;
            messageToast.Message = null;
        }

        /// <summary>
        /// The finalizer runs on the finalizer thread and may touch controls that are already
        /// disposed.
        /// </summary>
        ~S50CAMappingResultControl()
        {
            MappingGrid.CellEnter -= mappingGrid_CellEnter;
            if (Grid != null)
            {
                Grid.MappingValueChanged -= OnMappingValueChanged;
            }
        }

        // Most of the time, this would be needed in the DataGridViewColumn class. Since this is a custom grid, we need to override this cell event ourselves.
        private void mappingGrid_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            // Continue to the BeginEdit if this cell is within the view
            bool continueOn = e.RowIndex != -1 && e.ColumnIndex != -1;

            // The cast assumes the handler is attached only to a grid; any other sender would make
            // this null.
            var grid = sender as DataGridView;

            // If cell is within the view and is a combo box cell, drop down the combobox automatically. 
            if (grid.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn && continueOn)
            {
                grid.BeginEdit(true);
                // BeginEdit may not create an editing control, and the cast assumes a combo box
                // column yields a ComboBox.
                if (grid.EditingControl != null)
                {
                    ((ComboBox)grid.EditingControl).DroppedDown = true;
                }
            }
        }

        /// <summary>
        /// Updates the mapping when the radio button check values have been changed.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void rbNotMapped_CheckedChanged(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            // Cleared first so value-changed events raised during the refill below do not update
            // the mapping.
            GridIsPopulated = false;

            // Checking a radio button in the constructor fires this before Load has created the
            // grid, so there is nothing to refresh yet.
            if (Grid == null)
            {
                return;
            }

            Grid.UnmappedItemsOnly = rbNotMapped.Checked;
            // Refresh the UI
            Grid.Populate();
            GridIsPopulated = true;

            if (ResultsChanged != null)
            {
                ResultsChanged();
            }

            // On the early return above the wait cursor is left set.
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Updates the mapping when a mapping value in the dropdown has been changed.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="rowitem"></param>
        private void OnMappingValueChanged(object sender, IMappingRowItem rowitem)
        {
            // Populate can raise value-changed events while rows are being filled, so updates are
            // ignored until the grid is fully populated.
            if (!GridIsPopulated) { return; }
            Grid.UpdateMapping();
            if (ResultsChanged != null)
            {
                ResultsChanged();
            }
        }

        /// <summary>
        /// This is used for the Control Account Mapping page to be able to reset the screen
        /// when the user wants to reset the mappings.
        /// </summary>
        /// <param name="mapper">Contains the default mapping data.</param>
        /// <returns>A deep cloned mapping dictionary.</returns>
        private Dictionary<IIndexItem, IIndexItem> CopyDefaultMapping(IGenericMapper mapper)
        {
            // Copies into a new dictionary so later changes to the mapper's mappings do not alter
            // the defaults kept for a reset; the key and value objects themselves are shared.
            var copyMap = new Dictionary<IIndexItem, IIndexItem>();
            foreach (var s50Item in mapper.Mappings.Keys)
            {
                copyMap[s50Item] = mapper.Mappings[s50Item];
            }
            return copyMap;
        }

        /// <summary>
        /// Handle the paint event for the custom masking user control.
        /// Border is custom draw'd to have a custom color and width. 
        /// The infoText has a message bus type control on it that can be 
        /// toggled.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void S50CAMappingResultControlNew_Paint(object sender, PaintEventArgs e)
        {
            //Add border to user control              
            ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.FromArgb(255, 203, 205, 208), ButtonBorderStyle.Solid);
            // The toast is shown only while it has a message, so setting an empty or null message
            // hides it at the next paint.
            this.messageToast.Visible = !string.IsNullOrEmpty(messageToast.Message);
        }

        /// <summary>
        /// Handle the load event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void S50CAMappingResultControlNew_Load(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            // If the Mapper is the ControlAccount type, then its using the old icontrolgridmapping spec.
            if (string.Compare("#MapperMetadata_ControlAccount_Desc#", Mapper.Name, true) == 0)
            {
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier(), CopyDefaultMapping(Mapper));
            }
            else
            {
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier());
            }

            // Set UI variables
            Grid.UnmappedItemsOnly = rbNotMapped.Checked;
            // Show tooltip or not
            Grid.EnableComboBoxToolTip = false;
            // Populate the grid
            Grid.Populate();

            // The first column is widened only when populating produced columns; an empty grid is
            // left as it is.
            if (MappingGrid.Columns != null && MappingGrid.Columns.Count > 0)
                MappingGrid.Columns[0].Width = 300;
            
            GridIsPopulated = true;

            // Use for OnMappingValueChanged 
            Grid.MappingValueChanged += OnMappingValueChanged;

            // Replaces the placeholder texts set in the designer with localized ones.
            ResourceUtil.UpdateControlsWithLocalizedText(this);
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Gets or sets the Mapper that was instantiated.
        /// </summary>
        private IGenericMapper Mapper { get; set; }

        /// <summary>
        /// Gets or sets the grid.
        /// </summary>
        private NewMappingGrid Grid { get; set; }

        protected override void Dispose(bool disposing)
        {
            // The toast is disposed here as well as through components.
            if (disposing && messageToast != null)
            {
                messageToast.Dispose();
            }
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new Container();
            this.Banner = new Label();
            this.lblDisplay = new Label();
            this.rbAll = new RadioButton();
            this.rbNotMapped = new RadioButton();
            this.MappingGrid = new DataGridView();
            this.ibBannerDesc = new InfoBubble();
            this.messageToast = new MessageToast();
            ((ISupportInitialize)(this.MappingGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // Banner
            // 
            this.Banner.AutoSize = true;
            this.Banner.Font = new Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.Banner.ForeColor = Color.FromArgb(13, 17, 27);
            this.Banner.Location = new Point(16, 7);
            this.Banner.Margin = new Padding(2, 0, 2, 0);
            this.Banner.Name = "Banner";
            this.Banner.Size = new Size(106, 15);
            this.Banner.TabIndex = 134;
            this.Banner.Text = "Banner Text Here";
            this.Banner.UseMnemonic = false;
            // 
            // lblDisplay
            // 
            this.lblDisplay.AutoSize = true;
            this.lblDisplay.Location = new Point(17, 30);
            this.lblDisplay.Margin = new Padding(2, 0, 2, 0);
            this.lblDisplay.Name = "lblDisplay";
            this.lblDisplay.Size = new Size(134, 15);
            this.lblDisplay.TabIndex = 136;
            this.lblDisplay.Text = "#MappingGrid_Display#";
            // 
            // rbAll
            // 
            this.rbAll.AutoSize = true;
            this.rbAll.Location = new Point(155, 28);
            this.rbAll.Margin = new Padding(2);
            this.rbAll.Name = "rbAll";
            this.rbAll.Size = new Size(128, 19);
            this.rbAll.TabIndex = 137;
            this.rbAll.TabStop = true;
            this.rbAll.Text = "#MappingGrid_All#";
            this.rbAll.UseVisualStyleBackColor = true;
            // 
            // rbNotMapped
            // 
            this.rbNotMapped.AutoSize = true;
            this.rbNotMapped.Location = new Point(290, 28);
            this.rbNotMapped.Margin = new Padding(2);
            this.rbNotMapped.Name = "rbNotMapped";
            this.rbNotMapped.Size = new Size(178, 19);
            this.rbNotMapped.TabIndex = 138;
            this.rbNotMapped.TabStop = true;
            this.rbNotMapped.Text = "#MappingGrid_NotMapped#";
            this.rbNotMapped.UseVisualStyleBackColor = true;
            this.rbNotMapped.CheckedChanged += new EventHandler(this.rbNotMapped_CheckedChanged);
            // 
            // MappingGrid
            // 
            this.MappingGrid.AllowUserToAddRows = false;
            this.MappingGrid.AllowUserToDeleteRows = false;
            this.MappingGrid.AllowUserToResizeRows = false;
            this.MappingGrid.BackgroundColor = Color.White;
            this.MappingGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.MappingGrid.EditMode = DataGridViewEditMode.EditOnEnter;
            this.MappingGrid.Location = new Point(16, 52);
            this.MappingGrid.Margin = new Padding(2);
            this.MappingGrid.MultiSelect = false;
            this.MappingGrid.Name = "MappingGrid";
            this.MappingGrid.RowHeadersVisible = false;
            this.MappingGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.MappingGrid.ShowEditingIcon = false;
            this.MappingGrid.Size = new Size(720, 225);
            this.MappingGrid.TabIndex = 139;
            // 
            // ibBannerDesc
            // 
            this.ibBannerDesc.AutoSize = true;
            this.ibBannerDesc.BackColor = Color.Transparent;
            this.ibBannerDesc.BackgroundImageLayout = ImageLayout.Center;
            this.ibBannerDesc.Location = new Point(155, 6);
            this.ibBannerDesc.Margin = new Padding(0);
            this.ibBannerDesc.Name = "ibBannerDesc";
            this.ibBannerDesc.Size = new Size(19, 18);
            this.ibBannerDesc.TabIndex = 141;
            // 
            // messageToast
            // 
            this.messageToast.BackColor = Color.FromArgb(255, 249, 240);
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.messageToast.InfoType = MessageType.Warning;
            this.messageToast.Location = new Point(16, 284);
            this.messageToast.Margin = new Padding(3, 5, 3, 5);
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new Size(720, 57);
            this.messageToast.TabIndex = 140;
            this.messageToast.Visible = false;
            // 
            // S50CAMappingResultControl
            // 
            this.AutoScaleDimensions = new SizeF(7F, 15F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.ibBannerDesc);
            this.Controls.Add(this.messageToast);
            this.Controls.Add(this.MappingGrid);
            this.Controls.Add(this.rbNotMapped);
            this.Controls.Add(this.rbAll);
            this.Controls.Add(this.lblDisplay);
            this.Controls.Add(this.Banner);
            this.Font = new Font("Segoe UI", 9F);
            this.Location = new Point(10, 0);
            this.Margin = new Padding(2);
            this.Name = "S50CAMappingResultControl";
            this.Size = new Size(767, 360);
            this.Load += new EventHandler(this.S50CAMappingResultControlNew_Load);
            this.Paint += new PaintEventHandler(this.S50CAMappingResultControlNew_Paint);
            ((ISupportInitialize)(this.MappingGrid)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
