/*
 * Wizard page that lists the company's employees in a grid and lets the user tick which ones to
 * include. On each page entry, OnPageBegin reads the selected company path and that company's
 * date-format indexes. SetupGrid then rebuilds the columns, binds Content.EmployeeList and calls
 * UpdateGrid. UpdateGrid applies the inactive and YTD filters, unticks rows it hides, and calls
 * ValidateGrid, which checks the emails of visible rows and shows or hides the mtInfor toast. The
 * Selected flags on the bound S50Employee objects are the state shared by the buttons, the cell
 * clicks and OnNextClick, and GetContent hands out that same model.
 */
using System;
using System.Text;
using System.Windows.Forms;
using Simply.ConnectionManagerServiceClient;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.ComponentModel.DataAnnotations;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public partial class S50CASBCPEmployeePage : MigrationPage
    {
        /// <summary>
        /// Company path seen on the last page entry; a different path discards the previous list
        /// and its ticks.
        /// </summary>
        string m_currentPath;
        /// <summary>
        /// Index pair passed to Utility.GetShortDateFormat when the date cells are formatted; both
        /// are -1 when no company record was found.
        /// </summary>
        int m_dateFormat;
        int m_sepFormat;

        /// <summary>
        /// Created once in the constructor and kept for the page's lifetime, so ticks survive
        /// leaving and re-entering the page for the same company.
        /// </summary>
        private S50CAEmployeeModel Content { get; set; }

        public S50CASBCPEmployeePage()
        {
            InitializeComponent();
            // Setup the page title
            PageTitle = "#EmployeePage_PageTitle#";
            SetupModel();
            mtInfor.Visible = false;
        }

        public override Sage.UK.ZALVADOR.S50.Migration.Common.Contracts.IPageContent GetContent()
        {
            // PageName is stamped on every call, so the returned model always carries the page's
            // current name.
            Content.PageName = PageName;
            return Content;
        }

        public override void OnPageBegin()
        {
            // The path comes from the company-selection page's content, so that page's model must
            // already hold the choice.
            string currentPath = (Handler.Contents.PageContent(S50PageName.PAGE_COMPANY_SELECTION) as SelectCompanyModel).CompanyPath;
            if (currentPath != m_currentPath)
            {
                // A changed path sets EmployeeList to null so no selections from the previous
                // company remain.
                m_currentPath = currentPath;
                // Setup the model
                Content.EmployeeList = null;
                
            }
            S50CompanyOth oth = null;
            // The entity is passed by ref and is still null afterwards if no record was found,
            // which selects the -1 branch below.
            RecordsScanner.Instance.GetSingleEntity<S50CompanyOth>(ref oth, null);
            if (oth != null)
            {
                // The -1 pair is used when no company record is found, so FormatDate always
                // receives defined indexes.
                m_dateFormat = oth.ShortDateFormatIndex;
                m_sepFormat = oth.ShortSeparatorIndex;
            }
            else
            {
                m_dateFormat = -1;
                m_sepFormat = -1;
            }
            // Runs on every entry, including a return for the same company.
            SetupGrid();
        }

        public override bool OnNextClick()
        {
            // Next proceeds only if at least one employee has Selected true. Hidden rows and rows
            // with invalid emails are always unticked elsewhere, so this counts only visible,
            // valid rows.
            if ((Content.EmployeeList.Where(x => x.Selected == true).ToList()).Count() > 0)
            {
                return base.OnNextClick();
            }
            else
            {
                // The same toast also carries the missing-info text, so this overwrites that
                // message.
                mtInfor.Message = ResourceUtil.GetString("#EmployeePage_NoEmployeeSelected#");
                mtInfor.Visible = true;
                return (false);
            }
        }

        private void SetupModel()
        {
            Content = new S50CAEmployeeModel();
        }

        private void SetupGrid()
        {
            // Columns are rebuilt on every page entry; the cell handlers rely on this fixed order,
            // with the checkbox at 0 and the two dates at 3 and 5. Mono rebinds the same list only
            // after the source was cleared.
            MappingGrid.DataSource = null;
            MappingGrid.Columns.Clear();
            // With generation off, only the six columns added below appear, whatever properties
            // S50Employee has.
            MappingGrid.AutoGenerateColumns = false;

            // Setup the grid columns
            MappingGrid.Columns.Add(new DataGridViewCheckBoxColumn());
            MappingGrid.Columns[0].HeaderText = ResourceUtil.GetString("#EmployeePage_ColumnHeader_Include#");
            MappingGrid.Columns[0].ValueType = typeof(bool);
            MappingGrid.Columns[0].Width = 50;
             MappingGrid.Columns[0].DataPropertyName = "Selected";
            // MappingGrid_CellClick sets the tick; Mono would also toggle an editable box itself.
            MappingGrid.Columns[0].ReadOnly = true;

            MappingGrid.Columns.Add("EmployeeName", ResourceUtil.GetString("#EmployeePage_ColumnHeader_Name#"));
            MappingGrid.Columns[1].Width = 160;
            MappingGrid.Columns[1].DataPropertyName = "EmployeeName";

            MappingGrid.Columns.Add("Email", ResourceUtil.GetString("#EmployeePage_ColumnHeader_Email#"));
            MappingGrid.Columns[2].Width = 265;
            MappingGrid.Columns[2].DataPropertyName = "Email";

            MappingGrid.Columns.Add("HiringDate", ResourceUtil.GetString("#EmployeePage_ColumnHeader_StartDate#"));
            MappingGrid.Columns[3].Width = 90;
            MappingGrid.Columns[3].DataPropertyName = "HiringDate";

            MappingGrid.Columns.Add("ActiveStatusString", ResourceUtil.GetString("#EmployeePage_ColumnHeader_Status#"));
            MappingGrid.Columns[4].Width = 55;
            MappingGrid.Columns[4].DataPropertyName = "ActiveStatusString";

            MappingGrid.Columns.Add("TerminationDate", ResourceUtil.GetString("#EmployeePage_ColumnHeader_TerminatedOn#"));
            MappingGrid.Columns[5].Width = 90;
            MappingGrid.Columns[5].DataPropertyName = "TerminationDate";

            // The theme is applied after the columns exist so it reaches all six of them.
            new SageBranding().ApplyTheme(MappingGrid);
            // Binding comes before UpdateGrid because the filters walk MappingGrid.Rows and read
            // each row's DataBoundItem.
            MappingGrid.DataSource = Content.EmployeeList;

            UpdateGrid();
        }

        private void ValidateGrid()
        {
            // Checks only visible rows. ValidateRow is called first in the condition, so every
            // invalid row gets unticked and marked, not just the first.
            var hasInvalidRow = false;

            foreach (DataGridViewRow row in MappingGrid.Rows)
            {
                if (!row.Visible) continue;

                if (!ValidateRow(row) && !hasInvalidRow)
                {
                    hasInvalidRow = true;
                }
            }

            // Repaints so unticked boxes and error icons set by ValidateRow show at once.
            MappingGrid.Refresh();

            if (hasInvalidRow)
            {
                mtInfor.Message = ResourceUtil.GetString("#EmployeePage_EmployeeMissingInfo#");
                mtInfor.Visible = true;
            }
            else
            {
                // Hiding here also removes the no-selection message from OnNextClick as soon as
                // any grid update runs.
                mtInfor.Visible = false;
            }
        }

        /// <summary>
        /// Fails a row whose email is null or empty, or fails EmailAddressAttribute. The separate
        /// empty check is needed because that attribute treats null as valid. For example, "name@"
        /// fails, which unticks the row and sets the error text on the checkbox cell.
        /// </summary>
        private bool ValidateRow(DataGridViewRow row)
        {
            var validated = true;

            //Validate the Email address
            if (string.IsNullOrEmpty((row.DataBoundItem as S50Employee).Email) || !new EmailAddressAttribute().IsValid((row.DataBoundItem as S50Employee).Email))
            {
                (row.DataBoundItem as S50Employee).Selected = false;
                row.Cells[0].ErrorText = ResourceUtil.GetString("#EmployeePage_InvalidEmail#");
                validated = false;
            }
            return validated;
        }

        /// <summary>
        /// Ticks only visible rows whose email passes. Rows that fail stay unticked and receive the
        /// error text.
        /// </summary>
        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            foreach (DataGridViewRow row in MappingGrid.Rows)
            {
                if (!row.Visible) continue;

                if (ValidateRow(row))
                {
                    (row.DataBoundItem as S50Employee).Selected = true;
                }
            }
            UpdateGrid();
        }

        /// <summary>
        /// Walks the model rather than the grid rows, so hidden employees are unticked too.
        /// </summary>
        private void btnClearAll_Click(object sender, EventArgs e)
        {
            foreach (S50Employee employee in Content.EmployeeList)
            {
                employee.Selected = false;
            }
            UpdateGrid();
        }

        /// <summary>
        /// Both filter boxes just re-run UpdateGrid, which re-evaluates every row.
        /// </summary>
        private void cbYTD_CheckedChanged(object sender, EventArgs e)
        {
            UpdateGrid();
        }

        private void cbInactive_CheckedChanged(object sender, EventArgs e)
        {
            UpdateGrid();
        }

        /// <summary>
        /// A row is hidden if it is inactive while Include inactive is unticked, or if Include YTD
        /// only is ticked and its YTDAmount is 0. For example, an inactive employee with YTDAmount
        /// 500 stays visible when both boxes are ticked, but is hidden and unticked when YTDAmount
        /// is 0.
        /// </summary>
        private void UpdateGrid()
        {
            foreach (DataGridViewRow row in MappingGrid.Rows)
            {
                //Inactive 
                if (!cbInactive.Checked)
                {
                    if ((row.DataBoundItem as S50Employee).Inactive)
                    {
                        // The current cell is cleared first because a bound DataGridView refuses
                        // to hide the row holding the current position.
                        if (MappingGrid.CurrentRow != null && MappingGrid.CurrentRow.Index == row.Index) MappingGrid.CurrentCell = null; //Remove the current selection!
                        row.Visible = false;
                    }
                    else
                    {
                        row.Visible = true;
                    }
                }
                else
                {
                    row.Visible = true;
                }
                
                //YTD Amount = 0
                if (row.Visible)
                {
                    if (cbYTD.Checked)
                    {
                        if ((row.DataBoundItem as S50Employee).YTDAmount == 0)
                        {
                            if (MappingGrid.CurrentRow != null && MappingGrid.CurrentRow.Index == row.Index) MappingGrid.CurrentCell = null; //Remove the current selection!
                            row.Visible = false;
                        }
                        else
                        {
                            row.Visible = true;
                        }
                    }
                    else
                    {
                        row.Visible = true;
                    }
                }

                // A hidden row always loses its tick, so filtering can never leave an invisible
                // employee selected.
                if (!row.Visible) //hiden, set to 'not selected'
                {
                    (row.DataBoundItem as S50Employee).Selected = false;
                }

            }
            MappingGrid.Refresh();
            // Validation runs after the filters so it sees the final visibility of each row.
            ValidateGrid();
        }

        /// <summary>
        /// Handles the tick itself because the column is read-only. Unticking always succeeds, but
        /// ticking succeeds only if ValidateRow passes. ValidateGrid then runs for every click,
        /// including header clicks and other columns.
        /// </summary>
        private void MappingGrid_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == 0 && e.RowIndex >= 0)
            {
                // The cast relies on the cell holding the bound bool Selected value.
                if ((bool)(MappingGrid.Rows[e.RowIndex].Cells[0].Value) == true)
                {
                    MappingGrid.Rows[e.RowIndex].Cells[0].Value = false;
                }
                else
                {
                    if (ValidateRow(MappingGrid.Rows[e.RowIndex]))
                    {
                        MappingGrid.Rows[e.RowIndex].Cells[0].Value = true;
                    }
                }
                // RefreshEdit makes the grid redraw the value just written.
                MappingGrid.RefreshEdit(); 
            }
            ValidateGrid();
        }

        private void MappingGrid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            // Indexes 3 and 5 are HiringDate and TerminationDate, in the order set by SetupGrid.
            if (e.ColumnIndex == 3 || e.ColumnIndex == 5)
            {
                FormatDate(e);
            }
        }

        /// <summary>
        /// Null dates are left for the grid to show as empty. Other values are expected to be
        /// DateTime and are formatted with the company's short-date pattern. A FormatException
        /// leaves FormattingApplied false, so the grid falls back to its default text.
        /// </summary>
        private void FormatDate(DataGridViewCellFormattingEventArgs e)
        {
            if (e.Value != null)
            {
                try
                {
                    e.Value = (e.Value as DateTime?).Value.ToString(Utility.GetShortDateFormat(m_dateFormat, m_sepFormat));
                    e.FormattingApplied = true;
                }
                catch (FormatException)
                {
                    e.FormattingApplied = false;
                }
            }
        }
    }
}
