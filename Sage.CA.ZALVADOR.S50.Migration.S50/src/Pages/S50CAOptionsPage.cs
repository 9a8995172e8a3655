/*
 * Lets the user choose how much history to migrate (opening balances as of a date, or a number of
 * fiscal years) and how each migration-options question is answered. OnPageBegin reads the company
 * settings model from the first settings page, fills the year list, then, once per load, builds
 * the mapping grid and bounds the opening-balance date picker. OnNextClick writes the chosen start
 * date and year count to the model and SageMigration, and copies each grid choice back into the
 * mapper. ResetPage clears the loaded state so the next OnPageBegin rebuilds everything.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public partial class S50CAOptionsPage : MigrationPage 
    {
        /// <summary>
        /// Assigned only in SetupExportYearComboBox, so OnPageBegin must fill the year list before
        /// any date logic uses it.
        /// </summary>
        private S50CACompanySettingsModel _model;
        /// <summary>
        /// Position matters: an item's index is the number of fiscal years back from the current
        /// one, and OnNextClick relies on that.
        /// </summary>
        private Object[] ExportYrItems = { "#OptionsPage_CurrentFiscalYear#",
                                            "#OptionsPage_PreviousFiscalYear#",
                                            "#OptionsPage_2PreviousYears#",
                                            "#OptionsPage_3PreviousYears#",
                                            "#OptionsPage_4PreviousYears#",
                                            "#OptionsPage_5PreviousYears#",
                                            "#OptionsPage_6PreviousYears#"
                                         };

        public S50CAOptionsPage()
        {
            InitializeComponent();
            // Shared handlers from DataGridViewMappingControl format the cells and set up the
            // combo editor for the options column.
            MappingGrid.CellFormatting += DataGridViewMappingControl.OnCellFormatting;
            MappingGrid.EditingControlShowing += DataGridViewMappingControl.OnComboEditingControlShowing;
            PageTitle = "#OptionsPage_PageTitle#";
            SetupModel();
            mtInfor.Visible = true;
        }


        public override IPageContent GetContent()
        {
            Content.PageName = PageName;
            return Content;
        }

        public override void OnPageBegin()
        {
            // The list is empty on the first visit and after ResetPage, which is when the settings
            // model is read again.
            if ((cbExportYear.Items == null) || (cbExportYear.Items.Count == 0))
                SetupExportYearComboBox();

            // Balances-only is forced when no fiscal year qualifies, and kept if the user chose it
            // earlier.
            if ((cbExportYear.Items == null) || (cbExportYear.Items.Count == 0) || (rbBalanceOnly.Checked))
                rbBalanceOnly.Checked = true;
            else
                rbFiscalYrs.Checked = true;

            // Grid, mapper and date bounds are set up once until ResetPage clears this flag.
            if (MapperLoaded)
            {
                return;
            }
            
            var mapper = PluginManager.GetMapper(MapperType.MigrationOptions);
            Content.Mappers.Add(mapper);

            mapper.ApplyDefaultMapping();
            SetupGrid();

            MapperLoaded = true;

            S50CompanyOth compOth = null;
            RecordsScanner.Instance.GetSingleEntity<S50CompanyOth>(ref compOth);
            // -1 for both indexes when the company record is missing, leaving the choice of format
            // to Utility.GetShortDateFormat.
            int DateFormatIndex = (compOth != null) ? compOth.ShortDateFormatIndex : -1;
            int DateSeperatorIndex = (compOth != null) ? compOth.ShortSeparatorIndex : -1;

            dtpOBDate.CustomFormat = Utility.GetShortDateFormat(DateFormatIndex, DateSeperatorIndex);
            DateTime? earliestTxnDate = RecordsScanner.Instance.ScanEarliestTxnDate();
            // The later of the earliest transaction and the fiscal start, e.g. a first transaction
            // in March of a January fiscal year gives March; with no transactions it is the fiscal
            // start.
            dtpOBDate.MinDate = (earliestTxnDate.HasValue && DateTime.Compare(earliestTxnDate.Value, _model.FiscalStartDate) >= 0) ?
                                    earliestTxnDate.Value : _model.FiscalStartDate;
            // Never earlier than MinDate, so a last transaction date before MinDate shrinks the
            // range to that one day.
            dtpOBDate.MaxDate = (DateTime.Compare(_model.LastTransDate, dtpOBDate.MinDate) > 0) ?
                                    _model.LastTransDate : dtpOBDate.MinDate;

            rbBalanceOnly.Text = ResourceUtil.GetString("#OptionsPage_BalancesOfToday#");

            mtInfor.Message = ResourceUtil.GetString("#Message_NotSupportedFeatures#");

            // The session date is clamped up to MinDate, but above MaxDate the range is widened to
            // reach it instead.
            if (DateTime.Compare(_model.SessionDate, dtpOBDate.MinDate) < 0)
                dtpOBDate.Value = dtpOBDate.MinDate;
            else if (DateTime.Compare(_model.SessionDate, dtpOBDate.MaxDate) > 0)
            {
                dtpOBDate.MaxDate = _model.SessionDate;
                dtpOBDate.Value = _model.SessionDate;
            }
            else
                dtpOBDate.Value = _model.SessionDate;
        }

        public void ResetPage()
        {
            // Clearing the year list here makes the next OnPageBegin re-read the settings model.
            MapperLoaded = false;
            Content.Mappers.Clear();
            cbExportYear.Items.Clear();
            // Bounds go back to a wide range before OnPageBegin narrows them again.
            dtpOBDate.MinDate = new DateTime(1975, 1, 1);
            dtpOBDate.MaxDate = new DateTime(9998, 1, 1);
        }

        #region "supporting members and functions"

        /// <summary>
        /// Holds this page's mappers; GetContent hands it on with the page name.
        /// </summary>
        private MappingModel Content { get; set; }
        private bool MapperLoaded { get; set; }

        private void SetupModel()
        {
            Content = new MappingModel() { Mappers = new List<IGenericMapper>() };
        }

        private void SetupExportYearComboBox()
        {
            _model = Handler.Contents.PageContent(S50PageName.PAGE_SETTING1) as S50CACompanySettingsModel;

            // At most two entries: current and previous fiscal year.
            var DateStack = 2;
            DateTime? FirstFinDate = RecordsScanner.Instance.ScanEarliestFiscalStartDate();
            // Years on record, e.g. current start 2016 and earliest 2015 gives 2; with no earliest
            // date it is 1.
            var YearSum = (FirstFinDate != null) ?
                             _model.FiscalStartDate.Year - FirstFinDate.Value.Year + 1 : 1;
            if (YearSum < DateStack)
                DateStack = YearSum;
            // Fiscal years before 2014 are not offered, so a current year of 2014 yields one entry
            // and an earlier one yields none.
            for (int i = 0, year = _model.FiscalStartDate.Year; (year >= 2014) && (i < DateStack); i++, year--)
                cbExportYear.Items.Add(ExportYrItems[i]);
            // The previous fiscal year is preselected when offered; otherwise the single entry, if
            // any.
            if (cbExportYear.Items.Count > 1)
                cbExportYear.SelectedItem = ExportYrItems[1];
            else if (cbExportYear.Items?.Count != 0)
                cbExportYear.SelectedIndex = 0;

            ResourceUtil.UpdateControlsWithLocalizedText(this);
        }

        private void SetupGrid()
        {
            // Columns are rebuilt from scratch because SetupGrid runs again after each ResetPage.
            MappingGrid.Columns.Clear();

            var mapper = PluginManager.GetMapper(MapperType.MigrationOptions);
            MappingGrid.Columns.Add("fixed", mapper.FixedHeading);
            MappingGrid.Columns[0].Width = 250;
            MappingGrid.Columns[0].ReadOnly = true;
            MappingGrid.Columns[0].SortMode = DataGridViewColumnSortMode.NotSortable;

            // The options column is column 1; rows find it by the name "options" set below.
            MappingGrid.Columns.Add(new DataGridViewComboBoxColumn());

            MappingGrid.Columns[1].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            MappingGrid.Columns[1].HeaderText = mapper.OptionHeading;
            MappingGrid.Columns[1].Name = "options";
            MappingGrid.Columns[1].SortMode = DataGridViewColumnSortMode.NotSortable;

            new SageBranding().ApplyTheme(MappingGrid);

            foreach (var fixedItem in mapper.FixedList)
            {
                // A row is added for each mapping key matching this fixed item; the row Tag keeps
                // the fixed key for OnNextClick.
                foreach (var mapItem in mapper.Mappings.Keys.Where(mapItem => mapItem.Key == fixedItem.Key))
                {
                    var rowIndex = MappingGrid.Rows.Add(fixedItem.Description);
                    MappingGrid.Rows[rowIndex].Tag = fixedItem.Key;

                    // Only options tagged with this question's key are offered in its drop-down.
                    var optionSource = (from u in mapper.OptionList
                                        where u.TagValue("QuestionType") == mapItem.Key
                                        select u).ToList();

                    ((DataGridViewComboBoxCell)MappingGrid.Rows[rowIndex].Cells["options"]).DataSource = optionSource;
                    ((DataGridViewComboBoxCell)MappingGrid.Rows[rowIndex].Cells["options"]).DisplayMember = "Description";
                    ((DataGridViewComboBoxCell)MappingGrid.Rows[rowIndex].Cells["options"]).ValueMember = "Key";

                    // The current mapping for the fixed item sets the initial selection.
                    IIndexItem option;
                    mapper.Mappings.TryGetValue(fixedItem, out option);
                    ((DataGridViewComboBoxCell)MappingGrid.Rows[rowIndex].Cells["options"]).Value = option.Key;
                }
            }

            MappingGrid.ClearSelection();
        }

        public override bool OnNextClick()
        {
            if (rbBalanceOnly.Checked)
            {
                // Balances are taken as of the picked date, so export starts the day after.
                _model.ExportStartDate = dtpOBDate.Value.Date.AddDays(1);
                SageMigration.ImportOpeningBalanceOnly = !cbFutureTxn.Checked;
            }
            else
            {
                SageMigration.ImportOpeningBalanceOnly = false;
                // Index 0 is the current fiscal year, whose start is already in the model.
                if (cbExportYear.SelectedIndex == 0)
                    _model.ExportStartDate = _model.FiscalStartDate;
                else
                {
                    var NumFinAdvance = cbExportYear.SelectedIndex;
                    // Index n asks for the start n-1 years back in the scanner's count; if none is
                    // found the model keeps its earlier start date.
                    DateTime? ExportStartDate = RecordsScanner.Instance.ScanFiscalStartDate(NumFinAdvance - 1);
                    if (ExportStartDate.HasValue)
                        _model.ExportStartDate = ExportStartDate.Value;
                }
            }

            SageMigration.AccountsStartDate = _model.ExportStartDate;
            // Balances-only exports no full years; otherwise index 0 means one year, index 1 two.
            if (rbBalanceOnly.Checked)
                SageMigration.NumberYearToExport = 0;
            else
                SageMigration.NumberYearToExport = cbExportYear.SelectedIndex + 1;

            var mapper = PluginManager.GetMapper(MapperType.MigrationOptions);
            // Defaults are applied if no mapping exists yet, so UpdateMapping has something to
            // update.
            if (mapper.Mappings == null)
            {
                mapper.ApplyDefaultMapping();
            }

            // Mono stores a combo pick as its Description, which several questions share.
            foreach (DataGridViewRow row in MappingGrid.Rows)
            {
                // && binds tighter than ||, so a Key match wins on its own, while a Description
                // match counts only within the row's own question type.
                mapper.UpdateMapping(mapper.FixedList.FirstOrDefault(item => item.Key == (string)row.Tag),
                         mapper.OptionList.FirstOrDefault(item => item.Key == (string)row.Cells["options"].Value
                             || item.Description == (string)row.Cells["options"].Value && item.TagValue("QuestionType") == (string)row.Tag));
            }

            return base.OnNextClick();
        }
        #endregion

        /// <summary>
        /// One handler serves both radio buttons, since checking either unchecks this one: year
        /// list for fiscal years, date and future-transaction controls for balances only.
        /// </summary>
        private void rbFiscalYrs_CheckedChanged(object sender, EventArgs e)
        {
            cbExportYear.Enabled = rbFiscalYrs.Checked;
            cbFutureTxn.Enabled = !rbFiscalYrs.Checked;
            dtpOBDate.Enabled = !rbFiscalYrs.Checked;
        }
    }
}
