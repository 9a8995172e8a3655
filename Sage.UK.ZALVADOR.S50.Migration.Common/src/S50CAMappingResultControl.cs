/*
 * Shows a mapper's mappings in an editable grid with an All / Not Mapped filter, a banner with an
 * info bubble, and a message toast. The Load handler builds and fills a NewMappingGrid and then
 * subscribes to its value changes. Each later edit is written to the mapper at once through
 * UpdateMapping and announced with InvokeResultsChangedEvent, and each filter switch is announced
 * the same way. The host sets the toast through Message and MessageType, and the Paint handler
 * shows the toast only when its message is non-empty.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using Sage.UK.ZALVADOR.ELRIVEX.Migration.Common.Messages;
using Sage.UK.ZALVADOR.ELRIVEX.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;


namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class S50CAMappingResultControl : MappingResultControl
    {
        #region Public Properties

        /// <summary>
        /// Write-only. The toast appears or disappears on the next paint, depending on whether this
        /// value is empty.
        /// </summary>
        public string Message
        {
            set
            {
                this.messageToast.Message = value;
            }
        }

        public MessageType MessageType
        {
            set
            {
                this.messageToast.InfoType = value;
            }
        }
        #endregion


        #region Private Properties

        private NewMappingGrid Grid { get; set; }
        /// <summary>
        /// Cleared while the filter handler repopulates the grid, so OnMappingValueChanged ignores
        /// changes until Populate has finished.
        /// </summary>
        private bool GridIsPopulated = false;

        #endregion

        #region Private Methods
        /// <summary>
        /// Event handler for Mappings dataGridView 
        /// </summary>
        private void mappingGrid_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            //Fix for: add mapping to invoice grid is giving error on Export 
            bool isValidCell = e.RowIndex != -1 && e.ColumnIndex != -1;
            // Header positions (index -1) are excluded. The list is dropped down only if BeginEdit
            // has produced an editing control.
            var gridView = sender as DataGridView;
            if (gridView.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn && isValidCell)
            {
                gridView.BeginEdit(true);
                if (gridView.EditingControl != null)
                {
                    ((ComboBox)gridView.EditingControl).DroppedDown = true;
                }
            }
        }

        /// <summary>
        /// Event handler for rbNotMapped radio button. It selects values from Grid.UnmappedItemsOnly property.
        /// </summary>
        private void rbNotMapped_CheckedChanged(object sender, EventArgs e)
        {
            //Set the cursor to wait
            Cursor.Current = Cursors.WaitCursor;
            // The constructor sets the radio buttons before Load creates Grid, so that call stops
            // at the null check with the flag false, and Load sets it true later.
            GridIsPopulated = false;

            if (Grid == null) 
                return;
            Grid.UnmappedItemsOnly = rbNotMapped.Checked;
            Grid.Populate();

            GridIsPopulated = true;
            // Raised only after the grid holds the rows for the new filter.
            InvokeResultsChangedEvent();
            //Bring back the cursor.
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Event handler for mapping grid cell change
        /// </summary>
        private void OnMappingValueChanged(object sender, IMappingRowItem rowitem)
        {
            if (!GridIsPopulated)
                return;

            // Each edit is pushed into the mapper immediately; there is no confirm step as in a
            // dialog.
            Grid.UpdateMapping();
            InvokeResultsChangedEvent();
        }

        /// <summary>
        /// Builds a new dictionary holding the same key and value objects, so adding or removing
        /// entries in mapper.Mappings later leaves the copy unchanged.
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

        #endregion

        #region Public Methods
        /// <summary>
        /// Calls only the base constructor, with the mapper and an empty string.
        /// InitializeComponent is not called, so this class's controls stay null and its Load and
        /// Paint handlers are not attached.
        /// </summary>
        public S50CAMappingResultControl(IGenericMapper mapper) : base(mapper, "")
        {
        }

        /// <summary>
        /// The parameterless base constructor is used, and the controls, banner, mapper and filter
        /// are all set up here.
        /// </summary>
        public S50CAMappingResultControl(string bannerText, string bannerDesc, IGenericMapper mapper, bool showUnmappedItemsOnly): base()
        {
            InitializeComponent();

            this.Banner.Text = bannerText;
            this.ibBannerDesc.ToolTipText = bannerDesc;
            // Place the info bubble right after the banner text
            int textWidth = Convert.ToInt32(TextRenderer.MeasureText(Banner.Text,  new Font(Banner.Font.FontFamily,Banner.Font.Size,Banner.Font.Style)).Width);
            this.ibBannerDesc.Location = new Point(Banner.Location.X + textWidth, this.ibBannerDesc.Location.Y);
            
            // Mapper is declared in MappingResultControl and is read by the Load handler.
            this.Mapper = mapper;

            // Checking rbNotMapped fires its handler, which returns early because Grid is still
            // null here.
            this.rbAll.Checked = !showUnmappedItemsOnly;
            this.rbNotMapped.Checked = showUnmappedItemsOnly;

            // The finalizer below removes this subscription again.
            this.MappingGrid.CellEnter += new DataGridViewCellEventHandler(mappingGrid_CellEnter);

            // No message is shown by default
            this.messageToast.Message = null;
        }
        #endregion

        #region Destructor

        /// <summary>
        /// Destructor must be placed in the class for proper unsubscription of Event Handler
        /// </summary>
        ~S50CAMappingResultControl()
        {
            // Removes the CellEnter and MappingValueChanged subscriptions, checking each object
            // for null first.
            if (this.MappingGrid != null)
                this.MappingGrid.CellEnter -= mappingGrid_CellEnter;
            if (this.Grid != null)
                this.Grid.MappingValueChanged -= this.OnMappingValueChanged;
        }
        #endregion


        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // The toast is disposed directly, in addition to whatever components holds.
            if (disposing)
            {
                if (messageToast != null)
                    messageToast.Dispose();
            }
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
            this.components = new System.ComponentModel.Container();
            this.Banner = new System.Windows.Forms.Label();
            this.lblDisplay = new System.Windows.Forms.Label();
            this.rbAll = new System.Windows.Forms.RadioButton();
            this.rbNotMapped = new System.Windows.Forms.RadioButton();
            this.MappingGrid = new System.Windows.Forms.DataGridView();
            this.ibBannerDesc = new InfoBubble();
            this.messageToast = new Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast();
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).BeginInit();
            this.SuspendLayout();
            // 
            // Banner
            // 
            this.Banner.AutoSize = true;
            this.Banner.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Banner.ForeColor = System.Drawing.Color.FromArgb(13, 17, 27);
            this.Banner.Location = new System.Drawing.Point(16, 7);
            this.Banner.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.Banner.Name = "Banner";
            this.Banner.Size = new System.Drawing.Size(106, 15);
            this.Banner.TabIndex = 134;
            this.Banner.Text = "Banner Text Here";
            this.Banner.UseMnemonic = false;
            // 
            // lblDisplay
            // 
            this.lblDisplay.AutoSize = true;
            this.lblDisplay.Location = new System.Drawing.Point(17, 30);
            this.lblDisplay.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblDisplay.Name = "lblDisplay";
            this.lblDisplay.Size = new System.Drawing.Size(134, 15);
            this.lblDisplay.TabIndex = 136;
            this.lblDisplay.Text = "#MappingGrid_Display#";
            // 
            // rbAll
            // 
            this.rbAll.AutoSize = true;
            this.rbAll.Location = new System.Drawing.Point(155, 28);
            this.rbAll.Margin = new System.Windows.Forms.Padding(2);
            this.rbAll.Name = "rbAll";
            this.rbAll.Size = new System.Drawing.Size(128, 19);
            this.rbAll.TabIndex = 137;
            this.rbAll.TabStop = true;
            this.rbAll.Text = "#MappingGrid_All#";
            this.rbAll.UseVisualStyleBackColor = true;
            // 
            // rbNotMapped
            // 
            this.rbNotMapped.AutoSize = true;
            this.rbNotMapped.Location = new System.Drawing.Point(290, 28);
            this.rbNotMapped.Margin = new System.Windows.Forms.Padding(2);
            this.rbNotMapped.Name = "rbNotMapped";
            this.rbNotMapped.Size = new System.Drawing.Size(178, 19);
            this.rbNotMapped.TabIndex = 138;
            this.rbNotMapped.TabStop = true;
            this.rbNotMapped.Text = "#MappingGrid_NotMapped#";
            this.rbNotMapped.UseVisualStyleBackColor = true;
            this.rbNotMapped.CheckedChanged += new System.EventHandler(this.rbNotMapped_CheckedChanged);
            // 
            // MappingGrid
            // 
            this.MappingGrid.AllowUserToAddRows = false;
            this.MappingGrid.AllowUserToDeleteRows = false;
            this.MappingGrid.AllowUserToResizeRows = false;
            this.MappingGrid.BackgroundColor = System.Drawing.Color.White;
            this.MappingGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.MappingGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter;
            this.MappingGrid.Location = new System.Drawing.Point(16, 52);
            this.MappingGrid.Margin = new System.Windows.Forms.Padding(2);
            this.MappingGrid.MultiSelect = false;
            this.MappingGrid.Name = "MappingGrid";
            this.MappingGrid.RowHeadersVisible = false;
            this.MappingGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.MappingGrid.ShowEditingIcon = false;
            this.MappingGrid.Size = new System.Drawing.Size(720, 225);
            this.MappingGrid.TabIndex = 139;
            // 
            // ibBannerDesc
            // 
            this.ibBannerDesc.AutoSize = true;
            this.ibBannerDesc.BackColor = System.Drawing.Color.Transparent;
            this.ibBannerDesc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.ibBannerDesc.Location = new System.Drawing.Point(155, 6);
            this.ibBannerDesc.Margin = new System.Windows.Forms.Padding(0);
            this.ibBannerDesc.Name = "ibBannerDesc";
            this.ibBannerDesc.Size = new System.Drawing.Size(19, 18);
            this.ibBannerDesc.TabIndex = 141;
            // 
            // messageToast
            // 
            this.messageToast.BackColor = System.Drawing.Color.FromArgb(255, 249, 240);
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.WARNING;
            this.messageToast.Location = new System.Drawing.Point(16, 284);
            this.messageToast.Margin = new System.Windows.Forms.Padding(3, 5, 3, 5);
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new System.Drawing.Size(720, 57);
            this.messageToast.TabIndex = 140;
            this.messageToast.Visible = false;
            // 
            // S50CAMappingResultControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ibBannerDesc);
            this.Controls.Add(this.messageToast);
            this.Controls.Add(this.MappingGrid);
            this.Controls.Add(this.rbNotMapped);
            this.Controls.Add(this.rbAll);
            this.Controls.Add(this.lblDisplay);
            this.Controls.Add(this.Banner);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Location = new System.Drawing.Point(10, 0);
            this.Margin = new System.Windows.Forms.Padding(2);
            this.Name = "S50CAMappingResultControl";
            this.Size = new System.Drawing.Size(767, 360);
            this.Load += new System.EventHandler(this.S50CAMappingResultControlNew_Load);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.S50CAMappingResultControlNew_Paint);
            ((System.ComponentModel.ISupportInitialize)(this.MappingGrid)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private IContainer components;
        private Label Banner;
        private Label lblDisplay;
        private RadioButton rbAll;
        private RadioButton rbNotMapped;
        private DataGridView MappingGrid;
        private MessageToast messageToast;
        private InfoBubble ibBannerDesc;

        private void S50CAMappingResultControlNew_Paint(object sender, PaintEventArgs e)
        {
            ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.FromArgb(255, 203, 205, 208), ButtonBorderStyle.Solid);
            // INFO : Display messageToast if any message, else do not display to avoid empty rows in grid
            messageToast.Visible = !string.IsNullOrEmpty(messageToast.Message);
        }

        private void S50CAMappingResultControlNew_Load(object sender, EventArgs e)
        {
            //Set the Cursor Waitcursor
            Cursor.Current = Cursors.WaitCursor;

            // For the Control Account mapper, some mappings loaded has been modified by previous rule processors during WIP export,
            // therefore adding user mappings onto the normal mappings may return unpredictable results. As a result, we're
            // removing the default mappings and relying on the user mappings.
            if (string.Compare("#MapperMetadata_ControlAccount_Desc#", Mapper.Name, true) == 0)
            {
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier(), CopyDefaultMapping(Mapper));
            }
            else
            {
                Grid = new NewMappingGrid(Mapper, new DataGridViewMappingControl(MappingGrid), new WarningMessageDebugNotifier(), null);
            }
            // The filter must be set before Populate, which builds the rows that match it.
            Grid.UnmappedItemsOnly = rbNotMapped.Checked;
			Grid.Populate();

            // Adjust the width of the first column to accomodate the drop down list of values for the doc name column
            if (MappingGrid.Columns != null && MappingGrid.Columns.Count>0)  MappingGrid.Columns[0].Width = 300;

            // The flag is set and the event subscribed only after the first fill, so building the
            // grid triggers no UpdateMapping or results-changed event from this control.
            GridIsPopulated = true;
            Grid.MappingValueChanged += OnMappingValueChanged;
            this.UpdateControlsWithLocalizedText();
            //Retrieve the cursor to default.
            Cursor.Current = Cursors.Default;
        }
    }
}
