/*
 * Lets the user choose a company data source for the current export plugin, either by picking a
 * row in a grid filled from the plugin's GetCompanies or by typing or browsing a path into the
 * text box. Picking a grid row copies its path into the text box, and GetContent and OnNextClick
 * read the path and company name back from that box. _allCompanies keeps the unfiltered list, so
 * the show-migrated checkbox can re-filter the grid without asking the plugin again. The grid is
 * loaded in OnPageBegin only when the source plugin has changed since the last load. DoButtons
 * runs after each change to enable Next and raise validation.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.Migration.Wizard.Properties;


namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    /// Extends the MigrationPage to provide a way to browse to a specified Sage50 table.
    /// <p>The name of the company selected will be put into the Handler.CompanyName property.</p>
    /// </summary>
    public class CompanySelectionPage : MigrationPage
    {
        /// <summary>
        /// Full list last returned by the plugin; the grid shows a filtered view of it, so toggling
        /// the checkbox re-filters this list instead of reloading. Null until the first load.
        /// </summary>
        private IEnumerable<CompanyInfo> _allCompanies;
        private readonly ToolTip _companyTextBoxToolTip;
        private IContainer components;
        private Label lblIntroChooseCompany;
        private DataGridView CompaniesGrid;
        private CheckBox ShowMigratedCheckBox;
        private TextBox txtCompanyBrowse;
        private Button BrowseButton;
        private Label lblBrowseToCompany;
        private Label lblUnmodified;
        private ImageList imageList;
        private PictureBox picInfo;
        private Button btnCompanyRefresh;
        /// <summary>
        /// Name of the plugin the grid was last filled for. OnPageBegin reloads only when the
        /// current source plugin's name differs, so returning to the page keeps the user's
        /// selection.
        /// </summary>
        private string _alreadyPopulatedForPlugin = string.Empty;

        /// <summary>
        /// Default constructor
        /// </summary>
        public CompanySelectionPage()
        {
            InitializeComponent();

            PageTitle = "#CompanySelectionPage_PageTitle#";
            // DoButtons sets this tooltip to the whole text box content, so a long path that the
            // box cuts off can still be read.
            _companyTextBoxToolTip = new ToolTip();
        }

        #region MigrationPage Implementation

        public override IPageContent GetContent()
        {
            // The name comes from GetCompanyFileName and the path is the trimmed text box content,
            // so both reflect the page as it stands now.
            return new SelectCompanyModel
            {
                PageName = PageName,
                CompanyName = GetCompanyFileName(),
                CompanyPath = GetCompanyPath()
            };
        }

        /// <summary>
        /// Get the path selected by the user
        /// </summary>
        private string GetCompanyPath()
        {
            return txtCompanyBrowse.Text.Trim();
        }

        /// <summary>
        /// A selected grid row's name wins when its path matches the typed path. Otherwise the name comes from the typed path's file
        /// name with underscores turned into spaces, e.g. "C:\Data\My_Company.mdb" gives "My
        /// Company". Empty text gives an empty name.
        /// </summary>
        private string GetCompanyFileName()
        {
            var name = string.Empty;
            foreach (DataGridViewRow row in CompaniesGrid.Rows)
            {
                // Only a selected row counts, and its trimmed path must equal the trimmed typed
                // path, ignoring case under the current culture.
                if (row.Selected && string.Equals(row.Cells[(int) GridColumns.PathColumn].Value.ToString().Trim(), GetCompanyPath(), StringComparison.CurrentCultureIgnoreCase))
                {
                    name = row.Cells[(int) GridColumns.NameColumn].Value.ToString();
                    break;
                }
            }
            if (name.Length == 0)
            {
                // For a path ending in a separator, such as "C:\Data\",
                // GetFileNameWithoutExtension returns an empty string, so the name stays empty.
                var fileName = System.IO.Path.GetFileNameWithoutExtension(GetCompanyPath());
                name = string.IsNullOrEmpty(fileName) ? string.Empty : fileName.Replace("_", " ").Trim();
            }
            return name;
        }

        /// <summary>
        /// Actions to perform when the page is made visible.
        /// </summary>
        public override void OnPageBegin()
        {
            try
            {
                // If loading throws, the field below is not updated, so the next visit tries the
                // load again.
                if (_alreadyPopulatedForPlugin != PluginManager.Source.Properties.PluginName)
                {
                    // The theme is applied before the data is bound, and the column settings in
                    // LoadCompanyList are applied after binding.
                    FormatCompanyList();
                    LoadCompanyList(ApplicationConfig.ShowMigrated());

                    _alreadyPopulatedForPlugin = PluginManager.Source.Properties.PluginName;
                    // Selecting the first row and copying its path gives the text box a default.
                    // With no rows, ReadCompanyDataPathFromGrid returns an empty string, which
                    // leaves Next disabled.
                    if (CompaniesGrid.Rows.Count > 0)
                    {
                        CompaniesGrid.Rows[0].Selected = true;
                    }
                    txtCompanyBrowse.Text = ReadCompanyDataPathFromGrid();
                }
            }
            catch (Exception exception)
            {
                // The error is logged rather than rethrown so the page still opens; the finally
                // block makes sure the button state is updated either way.
                Status.Error(StatusArea.Dts, string.Format(Status.GetMessageString((int)MessageNumber.UnhandledException), this), exception, (int)MessageNumber.UnhandledException, string.Empty);
            }
            finally
            {
                DoButtons();
            }
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Configures the company list for display
        /// </summary>
        private void FormatCompanyList()
        {
            var branding = new SageBranding();
            branding.ApplyTheme(CompaniesGrid);
        }

        /// <summary>
        /// Column indices come from GridColumns, so they must match the order of the columns the
        /// grid generates for CompanyInfo. The display order puts the migrated column first, then
        /// name, then path.
        /// </summary>
        private void LoadCompanyList(bool showMigrated)
        {
            var plugin = PluginManager.Source.AsExportPlugin();
            try
            {
                // The checkbox is set first because FilteredCompanies reads its state. Setting
                // Checked in code does not raise Click, so ShowMigratedCheckBox_Click does not run
                // here.
                ShowMigratedCheckBox.Checked = showMigrated;
                _allCompanies = plugin.GetCompanies();
                CompaniesGrid.DataSource = FilteredCompanies(_allCompanies);
                CompaniesGrid.Columns[(int) GridColumns.NameColumn].Width = 200;
                CompaniesGrid.Columns[(int) GridColumns.PathColumn].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
                CompaniesGrid.Columns[(int) GridColumns.IsMigratedColumn].Width = 55;
                CompaniesGrid.Columns[(int)GridColumns.NameColumn].DisplayIndex = 1;
                CompaniesGrid.Columns[(int)GridColumns.PathColumn].DisplayIndex = 2;
                CompaniesGrid.Columns[(int)GridColumns.IsMigratedColumn].DisplayIndex = 0;

                CompaniesGrid.Columns[(int)GridColumns.IsMigratedColumn].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
                CompaniesGrid.Columns[(int)GridColumns.IsMigratedColumn].HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter;

            }
            catch (Exception exception)
            {
                Status.Error(StatusArea.Dts, string.Format(Status.GetMessageString((int)MessageNumber.UnhandledException), this), exception, (int)MessageNumber.UnhandledException, string.Empty);
                // Rethrown after logging; OnPageBegin and btnCompanyRefresh_Click both catch it.
                throw;
            }
        }

        /// <summary>
        /// The selected path is read before reloading, because rebinding the grid replaces its
        /// rows; afterwards the same company is selected again if it is still listed.
        /// </summary>
        private void RefreshCompanyList()
        {
            var path = ReadCompanyDataPathFromGrid();
            LoadCompanyList(ShowMigratedCheckBox.Checked);
            SetCompanyInGrid(path);
            DoButtons();
        }

        /// <summary>
        /// A null list yields a null data source. When the checkbox is unchecked, migrated
        /// companies are removed and the result is copied into a list.
        /// </summary>
        private IEnumerable<CompanyInfo> FilteredCompanies(IEnumerable<CompanyInfo> allCompanies)
        {
            if (allCompanies == null) {
                return null;
            }

            if (!ShowMigratedCheckBox.Checked)
            {
                var filteredCompanies = allCompanies.Where(company => !company.IsMigrated).ToList();
                return filteredCompanies;
            }

            return allCompanies;
        }

        private string ReadCompanyDataPathFromGrid()
        {
            var path = string.Empty;
            foreach (DataGridViewRow row in CompaniesGrid.Rows)
            {
                // The grid allows one selected row, so at most one path is found; with none
                // selected the result stays empty.
                if (row.Selected)
                {
                    path = row.Cells[(int)GridColumns.PathColumn].Value.ToString();
                }
            }
            return path;
        }

        /// <summary>
        /// Selects the grid row whose path matches the given company path.
        /// </summary>
        protected bool SetCompanyInGrid(string companyPath)
        {
            var found = false;
            // A blank path returns false without touching the current selection.
            if(string.IsNullOrWhiteSpace(companyPath))
            {
                return false;
            }
            
            foreach (DataGridViewRow row in CompaniesGrid.Rows)
            {
                if (string.Equals(row.Cells[(int) GridColumns.PathColumn].Value.ToString().Trim(), companyPath.Trim(), StringComparison.CurrentCultureIgnoreCase))
                {
                    // Selecting the row alone is not enough: setting the current cell and the
                    // first displayed cell also scrolls the matched row into view.
                    CompaniesGrid.Rows[row.Index].Selected = true;
                    CompaniesGrid.CurrentCell = CompaniesGrid[(int)GridColumns.PathColumn, row.Index];
                    CompaniesGrid.FirstDisplayedCell = CompaniesGrid.CurrentCell;
                    found = true;
                    break;
                }
            }

            CompaniesGrid.Refresh();
            return found;
        }

        /// <summary>
        /// Determines the validity of the page.
        /// </summary>
        /// <returns>True if valid, false if not valid.</returns>
        private bool PageIsValid()
        {
            // Any non-empty text enables Next, including a path that does not exist or only
            // spaces.
            var result = txtCompanyBrowse.TextLength > 0;
            return result;
        }

        /// <summary>
        /// Updates Buttons and text on the page.
        /// </summary>
        protected void DoButtons()
        {
            var isValidCompany = PageIsValid();
           
            NextButtonEnabled = isValidCompany ? ButtonState.Enabled : ButtonState.Disabled;
            _companyTextBoxToolTip.SetToolTip(txtCompanyBrowse, txtCompanyBrowse.Text); 
            var validatedEvent = new ValidInfoEventArgs(isValidCompany);
            // The same flag that drives the Next button is passed to validation listeners.
            OnValidate(validatedEvent);
        }

        public override bool OnNextClick()
        {
            // Only the name is stored on the handler; the path reaches the rest of the wizard
            // through GetContent.
            Handler.CompanyName = GetCompanyFileName();
            return true;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property to give access to the Browse to data edit control.
        /// </summary>
        public TextBox BrowseToDatabaseText
        {
            get { return txtCompanyBrowse; }
            set { txtCompanyBrowse = value; }
        }

        /// <summary>
        /// Property to give access to the Browse to data label control.
        /// </summary>
        public string BrowseToDatabaseLabelText
        {
            get { return lblBrowseToCompany.Text; }
            set { lblBrowseToCompany.Text = value; }
        }

        #endregion

        #region Form Controls Event Handlers

        private void CompaniesGrid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var cell = CompaniesGrid.Rows[e.RowIndex].Cells[e.ColumnIndex];
            if (e.ColumnIndex != (int)GridColumns.IsMigratedColumn)
            {
                // Name and path cells get their full text as a tooltip, which helps when the
                // column is too narrow to show it.
                cell.ToolTipText = cell.Value.ToString();
            }
        }

        private void CompaniesGrid_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            var hitTest = CompaniesGrid.HitTest(e.X, e.Y);
            // Double-clicking a header is ignored, so sorting or resizing columns does not advance
            // the wizard.
            if(hitTest.Type != DataGridViewHitTestType.ColumnHeader && PageIsValid())
            {
                GoNext();
            }
        }

        private void CompaniesGrid_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            var rowNumber = e.RowIndex;
            var row = CompaniesGrid.Rows[rowNumber];
            // RowEnter can fire for a row that is not selected; only a selected row's path is
            // copied into the text box.
            if (row.Selected == true)
            {
                txtCompanyBrowse.Text = row.Cells[(int)GridColumns.PathColumn].Value.ToString();
                DoButtons();
            }
        }

        /// <summary>
        /// Event handler that selects all the text of the edit control when it is entered.
        /// </summary>
        /// <param name="sender">The object the event is coming from.</param>
        /// <param name="e">Event args for the event.</param>
        private void txtCompanyBrowse_Enter(object sender, EventArgs e)
        {
            txtCompanyBrowse.SelectAll();
        }

        /// <summary>
        /// An event handler that triggers when ever the browse text changes.
        /// </summary>
        /// <param name="sender">The object the event is coming from.</param>
        /// <param name="e">Event args for the event.</param>
        private void txtCompanyBrowse_TextChanged(object sender, EventArgs e)
        {
            DoButtons();
        }

        /// <summary>
        /// Event handler that is triggered when the browse button it pressed.
        /// This uses the plugins info to cerate name, caption and filters 
        /// for the file browser.
        /// </summary>
        /// <param name="sender">The object the event is coming from.</param>
        /// <param name="e">Event args for the event.</param>
        protected virtual void BrowseButton_Click(object sender, EventArgs e)
        {
            var plugin = PluginManager.Source.AsExportPlugin();
            using (var openFileDialog = new OpenFileDialog())
            {
                // With existing text, the dialog opens in that location and filters on the
                // extension of the plugin's DataSourceName. For example, "company.dat" yields
                // ".dat" and the filter "Database Files (*.dat)|*.dat|All files (*.*)|*.*". With
                // empty text, the dialog's defaults are used.
                if (txtCompanyBrowse.Text.Length != 0)
                {
                    openFileDialog.Title = string.Format("Location of the {0} data file", plugin.PluginShortName);
                    var fileType = plugin.DataSourceName.LastIndexOf(".", System.StringComparison.Ordinal);
                    openFileDialog.Filter = string.Format("Database Files (*{0})|*{0}|All files (*.*)|*.*",
                        plugin.DataSourceName.Substring(fileType, (plugin.DataSourceName.Length - fileType)));

                    openFileDialog.FilterIndex = 0;
                    openFileDialog.InitialDirectory = txtCompanyBrowse.Text;
                }

                openFileDialog.Multiselect = false;
                // Name and existence checks are off, so the dialog returns whatever path the user
                // enters.
                openFileDialog.ValidateNames = false;
                openFileDialog.CheckFileExists = false;

                if (openFileDialog.ShowDialog() == DialogResult.OK)
                {
                    txtCompanyBrowse.Text = openFileDialog.FileName;
                    // A path that matches a listed company selects that row. Otherwise the grid
                    // keeps its previous selection while the text box holds the new path.
                    SetCompanyInGrid(txtCompanyBrowse.Text);
                    DoButtons();
                }
            }
        }

        private void ShowMigratedCheckBox_Click(object sender, EventArgs e)
        {
            // The path is read before rebinding so that the same company can be selected again in
            // the re-filtered grid.
            var path = ReadCompanyDataPathFromGrid();

            CompaniesGrid.DataSource = FilteredCompanies(_allCompanies);
            // If that company was filtered out or nothing was selected, the first row is used, or
            // the text box is cleared when no rows remain.
            if (!SetCompanyInGrid(path))
            {
                if (CompaniesGrid.Rows.Count > 0)
                {
                    CompaniesGrid.Rows[0].Selected = true;
                    txtCompanyBrowse.Text = ReadCompanyDataPathFromGrid();
                }
                else
                {
                    txtCompanyBrowse.Text = string.Empty;
                }
            }
            DoButtons();
        }

        private void SelectCompanyPage_Enter(object sender, EventArgs e)
        {
        }

        private void btnCompanyRefresh_Click(object sender, EventArgs e)
        {
            try
            {
                RefreshCompanyList();
            }
            catch (Exception)
            {
                // LoadCompanyList has already logged the error.
                DoButtons();
            }
        }

        private void CompaniesGrid_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                e.SuppressKeyPress = true;
            }
        }
        #endregion

        #region Component Designer generated code

        /// <summary>
        /// Disposes the container that owns components such as the image list, then the base
        /// control.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds and wires the controls. The grid is read-only with full-row single selection,
        /// which gives the one-selected-row behaviour the path lookups rely on. The checkbox starts
        /// checked here, but LoadCompanyList then sets it from configuration.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
            lblBrowseToCompany = new Label();
            ShowMigratedCheckBox = new CheckBox();
            txtCompanyBrowse = new TextBox();
            BrowseButton = new Button();
            CompaniesGrid = new DataGridView();
            lblIntroChooseCompany = new Label();
            lblUnmodified = new Label();
            imageList = new ImageList(components);
            picInfo = new PictureBox();
            btnCompanyRefresh = new Button();
            ((ISupportInitialize)CompaniesGrid).BeginInit();
            ((ISupportInitialize)picInfo).BeginInit();
            SuspendLayout();
            // 
            // lblBrowseToCompany
            // 
            lblBrowseToCompany.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblBrowseToCompany.ForeColor = Color.FromArgb(22, 25, 30);
            lblBrowseToCompany.Location = new Point(14, 297);
            lblBrowseToCompany.Name = "lblBrowseToCompany";
            lblBrowseToCompany.Size = new Size(369, 18);
            lblBrowseToCompany.TabIndex = 5;
            lblBrowseToCompany.Text = "#CompanySelectionPage_BrowseCompany#";
            lblBrowseToCompany.UseMnemonic = false;
            // 
            // ShowMigratedCheckBox
            // 
            ShowMigratedCheckBox.AutoSize = true;
            ShowMigratedCheckBox.CheckAlign = ContentAlignment.MiddleRight;
            ShowMigratedCheckBox.Checked = true;
            ShowMigratedCheckBox.CheckState = CheckState.Checked;
            ShowMigratedCheckBox.ForeColor = Color.FromArgb(22, 25, 30);
            ShowMigratedCheckBox.Location = new Point(17, 267);
            ShowMigratedCheckBox.Name = "ShowMigratedCheckBox";
            ShowMigratedCheckBox.RightToLeft = RightToLeft.Yes;
            ShowMigratedCheckBox.Size = new Size(300, 19);
            ShowMigratedCheckBox.TabIndex = 3;
            ShowMigratedCheckBox.Text = "#CompanySelectionPage_ShowMigratedCompany#";
            ShowMigratedCheckBox.UseVisualStyleBackColor = true;
            ShowMigratedCheckBox.Click += new EventHandler(ShowMigratedCheckBox_Click);
            // 
            // txtCompanyBrowse
            // 
            txtCompanyBrowse.BackColor = Color.White;
            txtCompanyBrowse.BorderStyle = BorderStyle.FixedSingle;
            txtCompanyBrowse.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            txtCompanyBrowse.Location = new Point(17, 317);
            txtCompanyBrowse.Margin = new Padding(3, 2, 3, 2);
            txtCompanyBrowse.Name = "txtCompanyBrowse";
            txtCompanyBrowse.Size = new Size(643, 23);
            txtCompanyBrowse.TabIndex = 6;
            txtCompanyBrowse.TabStop = false;
            txtCompanyBrowse.TextChanged += new EventHandler(txtCompanyBrowse_TextChanged);
            txtCompanyBrowse.Enter += new EventHandler(txtCompanyBrowse_Enter);
            // 
            // BrowseButton
            // 
            BrowseButton.AutoEllipsis = true;
            BrowseButton.BackColor = SystemColors.Control;
            BrowseButton.FlatStyle = FlatStyle.Flat;
            BrowseButton.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            BrowseButton.ForeColor = Color.FromArgb(22, 25, 30);
            BrowseButton.Location = new Point(666, 316);
            BrowseButton.Name = "BrowseButton";
            BrowseButton.Size = new Size(90, 25);
            BrowseButton.TabIndex = 7;
            BrowseButton.Text = "#Button_Browse#";
            BrowseButton.TextAlign = ContentAlignment.TopCenter;
            BrowseButton.UseVisualStyleBackColor = false;
            BrowseButton.Click += new EventHandler(BrowseButton_Click);
            // 
            // CompaniesGrid
            // 
            CompaniesGrid.AllowUserToAddRows = false;
            CompaniesGrid.AllowUserToDeleteRows = false;
            CompaniesGrid.AllowUserToResizeRows = false;
            CompaniesGrid.BackgroundColor = Color.White;
            CompaniesGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            CompaniesGrid.EditMode = DataGridViewEditMode.EditProgrammatically;
            CompaniesGrid.Location = new Point(17, 60);
            CompaniesGrid.MultiSelect = false;
            CompaniesGrid.Name = "CompaniesGrid";
            CompaniesGrid.ReadOnly = true;
            CompaniesGrid.RowHeadersVisible = false;
            CompaniesGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            CompaniesGrid.ShowEditingIcon = false;
            CompaniesGrid.Size = new Size(739, 193);
            CompaniesGrid.TabIndex = 2;
            CompaniesGrid.CellFormatting += new DataGridViewCellFormattingEventHandler(CompaniesGrid_CellFormatting);
            CompaniesGrid.RowEnter += new DataGridViewCellEventHandler(CompaniesGrid_RowEnter);
            CompaniesGrid.MouseDoubleClick += new MouseEventHandler(CompaniesGrid_MouseDoubleClick);
            // 
            // lblIntroChooseCompany
            // 
            lblIntroChooseCompany.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblIntroChooseCompany.ForeColor = Color.FromArgb(22, 25, 30);
            lblIntroChooseCompany.Location = new Point(14, 14);
            lblIntroChooseCompany.Name = "lblIntroChooseCompany";
            lblIntroChooseCompany.Size = new Size(742, 23);
            lblIntroChooseCompany.TabIndex = 0;
            lblIntroChooseCompany.Text = "#CompanySelectionPage_Intro#";
            lblIntroChooseCompany.UseMnemonic = false;
            // 
            // lblUnmodified
            // 
            lblUnmodified.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblUnmodified.ForeColor = Color.FromArgb(22, 25, 30);
            lblUnmodified.Location = new Point(40, 37);
            lblUnmodified.Name = "lblUnmodified";
            lblUnmodified.Size = new Size(716, 18);
            lblUnmodified.TabIndex = 1;
            lblUnmodified.Text = "#CompanySelectionPage_Unmodified#";
            lblUnmodified.UseMnemonic = false;
            // 
            // imageList
            // 
            imageList.ColorDepth = ColorDepth.Depth8Bit;
            imageList.ImageSize = new Size(16, 16);
            imageList.TransparentColor = Color.Transparent;
            // 
            // picInfo
            // 
            picInfo.Image = Resources.StatusInformation_16x;
            picInfo.Location = new Point(17, 36);
            picInfo.Name = "picInfo";
            picInfo.Size = new Size(17, 18);
            picInfo.TabIndex = 130;
            picInfo.TabStop = false;
            // 
            // btnCompanyRefresh
            // 
            btnCompanyRefresh.BackColor = SystemColors.Control;
            btnCompanyRefresh.FlatStyle = FlatStyle.Flat;
            btnCompanyRefresh.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnCompanyRefresh.ForeColor = Color.FromArgb(22, 25, 30);
            btnCompanyRefresh.Location = new Point(630, 266);
            btnCompanyRefresh.Name = "btnCompanyRefresh";
            btnCompanyRefresh.Size = new Size(126, 25);
            btnCompanyRefresh.TabIndex = 4;
            btnCompanyRefresh.Text = "#Button_RefreshCompanies#";
            btnCompanyRefresh.TextAlign = ContentAlignment.TopCenter;
            btnCompanyRefresh.UseVisualStyleBackColor = false;
            btnCompanyRefresh.Click += new EventHandler(btnCompanyRefresh_Click);
            // 
            // CompanySelectionPage
            // 
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            Controls.Add(btnCompanyRefresh);
            Controls.Add(picInfo);
            Controls.Add(lblUnmodified);
            Controls.Add(lblBrowseToCompany);
            Controls.Add(ShowMigratedCheckBox);
            Controls.Add(txtCompanyBrowse);
            Controls.Add(BrowseButton);
            Controls.Add(CompaniesGrid);
            Controls.Add(lblIntroChooseCompany);
            Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            Name = "CompanySelectionPage";
            Enter += new EventHandler(SelectCompanyPage_Enter);
            ((ISupportInitialize)CompaniesGrid).EndInit();
            ((ISupportInitialize)picInfo).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }

        #endregion

        /// <summary>
        /// Positions of the columns the grid generates from CompanyInfo, used as column and cell
        /// indices throughout.
        /// </summary>
        private enum GridColumns
        {
            NameColumn = 0,
            PathColumn = 1,
            IsMigratedColumn = 2,
        }
    }
}
