using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Wraps a DataGridView as a two-column mapping grid: a read-only description column and a
    /// combo box column of options. _rows holds the row items in the order they were added, and
    /// each grid row's Tag holds its FixedItem key.
    /// </summary>
    public class DataGridViewMappingControl : IMappingControl, IDisposable
    {
        // Column indexes
        private const int FixedItems = 0;
        /// <summary>
        /// Index of the combo box column, which PrepareGrid always adds second under the name
        /// "options".
        /// </summary>
        private const int OptionItems = 1;
        /// <summary>
        /// Set by SetupOptionItemsForWholeColumn. While true, AddRow leaves each row with the
        /// column's shared option list and builds no per-row cell.
        /// </summary>
        private bool _optionLoadingOptimized;
        private bool _disposed;

        private DataGridView Grid { get; set; }

        public event OptionSelectionChangedEvent MappingValueChanged;

        private readonly List<IMappingRowItem> _rows = new List<IMappingRowItem>();
        ToolTip tooltip = new ToolTip();
        
        public DataGridViewMappingControl(DataGridView grid)
        {
            Grid = grid;
            // Commits happen in OnCurrentCellDirtyStateChanged, so this fires as soon as a combo
            // choice is made rather than when the cell loses focus.
            Grid.CellValueChanged += OnMappingValueChanged;
            Grid.CurrentCellDirtyStateChanged += OnCurrentCellDirtyStateChanged;
            Grid.CellToolTipTextNeeded += OnCellToolTipTextNeeded;
            Grid.EditingControlShowing += OnEditingControlShowing;
            Grid.CellFormatting += OnCellFormatting;
            Grid.EditingControlShowing += OnComboEditingControlShowing;
            Grid.ShowCellToolTips = true; // Enable tool tip
            EnableCBToolTip = true;
        }

        /// <summary>
        /// Provides tool tips for items in grid
        /// </summary>
        private void OnCellToolTipTextNeeded(object sender, DataGridViewCellToolTipTextNeededEventArgs e)
        {
           if (e.ColumnIndex >= 0 && e.RowIndex >= 0)
            {
               // A cell with no value gets an empty tool tip.
               e.ToolTipText = Convert.ToString(Grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value);
            }
        }

        /// <summary>
        /// Shows the option's Description for a combo cell's Key, as Windows does; Mono shows the Key
        /// in a cell not being edited. Also the CellFormatting handler of 004's options grid.
        /// </summary>
        public static void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var lCell = e.RowIndex < 0 || e.ColumnIndex < 0 ? null : ((DataGridView)sender).Rows[e.RowIndex].Cells[e.ColumnIndex] as DataGridViewComboBoxCell;
            var lOption = (lCell?.DataSource as IEnumerable<IIndexItem>)?.FirstOrDefault(item => item.Key == e.Value as string);
            if (lOption == null) return;
            e.Value = lOption.Description;
            e.FormattingApplied = true;
        }

        /// <summary>
        /// Starts the editing combo on the cell's current choice, as Windows does; Mono's starts on its
        /// first item, which leaving the cell then stores. Also a handler of 004's options grid.
        /// </summary>
        public static void OnComboEditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            var lComboBox = e.Control as ComboBox;
            if (lComboBox == null) return;
            lComboBox.SelectedIndex = lComboBox.FindStringExact(((DataGridView)sender).CurrentCell.FormattedValue as string);
        }

        public void Clear()
        {
            Grid.Rows.Clear();
            _rows.Clear();
        }
        public int RowCount()
        {
            return Grid.Rows.Count;
        }

        public bool SuppressNotifications { get; set; }

        public bool EnableCBToolTip { get; set; }

        public IReadOnlyList<string> RowKeys()
        {
            // Returns a snapshot copy, so later AddRow calls do not change a list already handed
            // out.
            return new ReadOnlyCollection<string>(_rows.Select(row => row.FixedItem.Key).ToList());
        }

        /// <summary>
        /// Rows with an empty description are skipped in both _rows and the grid. A later
        /// SelectOption or GetRow for that key finds nothing.
        /// </summary>
        public void AddRow(IMappingRowItem newItem)
        {
            // Do not populate mapping grid when there is no description
            if (newItem.FixedItem.Description == string.Empty)
            {
                return;
            }

            _rows.Add(newItem);

            var lIndex = Grid.Rows.Add(new object[]
                                 {
                                 newItem.FixedItem.Description
                                 });
            // The key goes in the Tag because GridRow and SelectOptionInGrid find rows by matching
            // the Tag, not by position.
            Grid.Rows[lIndex].Tag = newItem.FixedItem.Key;

            if (_optionLoadingOptimized)
            {
                return;
            }

            // Each row gets its own combo cell bound to its own option list, so rows can offer
            // different choices.
            RowOptions(lIndex).Items.Clear();

            DataGridViewComboBoxCell cell = new DataGridViewComboBoxCell
            {
                DataSource = newItem.OptionList.ToList(),
                ValueMember = "Key",
                DisplayMember = "Description"
            };
            Grid.Rows[lIndex].Cells[OptionItems] = cell;
            // A single option leaves nothing to choose, so the cell is locked. Count() enumerates
            // OptionList a second time.
            if (newItem.OptionList.Count() == 1)
            {   // disable combo box, only one item in list
                Grid.Rows[lIndex].Cells[OptionItems].ReadOnly = true;
            }
        }

        public void SelectOption(string rowKey, string optionItemKey)
        {
            var lMapping = GetRow(rowKey);
            if (lMapping == null) return;
            SelectOptionInGrid(rowKey, optionItemKey);
            // A locked row swaps its combo for a plain text cell showing the chosen description,
            // and the whole row becomes read-only. SelectedOption is not set and no event is
            // raised for a locked row.
            if (lMapping.SelectionLocked)
            {
                GridRow(rowKey).Cells[OptionItems] = new DataGridViewTextBoxCell()
                                                         {
                                                             Value = SelectedItem(rowKey, optionItemKey).Description
                                                         };
                GridRow(rowKey).ReadOnly = true;
            }
            else
            {
                lMapping.SelectedOption = SelectedItem(rowKey, optionItemKey);

                // MappingValueChanged is raised by OnMappingValueChanged when the grid value is set
                // above.
            }
        }

        IIndexItem SelectedItem(string rowKey, string optionItemKey)
        {
            // First() throws when optionItemKey is not in the row's option list, for example
            // "UNMAPPED" when that key is not an option.
            return (from item in GetRow(rowKey).OptionList
                    where item.Key == optionItemKey
                    select item).First();
        }

        DataGridViewRow GridRow(string rowKey)
        {
            foreach (DataGridViewRow row in Grid.Rows)
            {
                if (row.Tag.ToString() == rowKey)
                {
                    return row;
                }
            }
            // When no row matches, a detached new row comes back, so callers change a row that is
            // never shown.
            return new DataGridViewRow();
        }

        private void SetSelectedOptionFromGrid(string rowKey, string optionItemKey)
        {
                var lMapping = GetRow(rowKey);
                if (lMapping == null) return;
                // If several options share the key, the last one wins. If none match,
                // SelectedOption keeps its previous value. Mono stores a combo pick as its Description.
                foreach (var item in from item in lMapping.OptionList
                                     where item.Key == optionItemKey || item.Description == optionItemKey
                                     select item)
                {
                    lMapping.SelectedOption = item;
                }
        }

        private void SelectOptionInGrid(string rowKey, string optionItemKey)
        {
            foreach (DataGridViewRow row in from DataGridViewRow row in Grid.Rows
                                            where row.Tag.ToString() == rowKey
                                            select row)
            {
                // Setting Value raises CellValueChanged, which runs OnMappingValueChanged.
                RowOptions(row.Index).Value = optionItemKey;
            }
        }

        /// <summary>
        /// One list shared by the whole column instead of one per row. Does nothing if PrepareGrid
        /// has not yet created the "options" column.
        /// </summary>
        public void SetupOptionItemsForWholeColumn(IEnumerable<IIndexItem> optionList)
        {
            if (Grid.Columns["options"] == null)
            {
                return;
            }
            
            ((DataGridViewComboBoxColumn)Grid.Columns["options"]).DataSource = optionList.ToList();
            ((DataGridViewComboBoxColumn)Grid.Columns["options"]).DisplayMember = "Description";
            ((DataGridViewComboBoxColumn)Grid.Columns["options"]).ValueMember = "Key";
            _optionLoadingOptimized = true;
        }
        public void PrepareGrid(string fixedHeading, string optionHeading, string noItemText)
        {
            // Clears the columns and _rows together so that grid rows and _rows indexes start
            // aligned again.
            Grid.Columns.Clear();
            _rows.Clear();
            AddFixedColumn(fixedHeading);
            AddOptionsColumn(optionHeading);
            // The fixed column stays at 250 px and the options column fills the remaining width.
            Grid.Columns[FixedItems].Width = 250;
            Grid.Columns[OptionItems].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            SageBranding lBranding = new SageBranding();
            lBranding.ApplyTheme(Grid);
        }

        private void AddFixedColumn(string headingText)
        {
            Grid.Columns.Add("fixed", headingText);
            var column = Grid.Columns["fixed"];
            if (column != null)
            {
                column.ReadOnly = true;
            }
        }

        private void AddOptionsColumn(string headingText)
        {
            var column = new DataGridViewComboBoxColumn
                               {
                                   HeaderText = headingText,
                                   Name = "options"
                               };
            Grid.Columns.Add(column);
        }
        public void RefreshGrid()
        {
            Grid.Refresh();
        }

        private DataGridViewComboBoxCell RowOptions(int rowIndex)
        {
            return (DataGridViewComboBoxCell) Grid.Rows[rowIndex].Cells["options"];
        }

        public IMappingRowItem GetRow(string rowKey)
        {
            return (from row in _rows
                    where row.FixedItem.Key == rowKey
                    select row).FirstOrDefault();
        }

        public IMappingRowItem GetRow(int rowIndex)
        {
            if (rowIndex < 0 || rowIndex >= _rows.Count) return null;
            return _rows.ElementAt(rowIndex);
        }

        private void OnCurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            if (Grid.IsCurrentCellDirty)
            {
                // Commits on every dirty change so that a combo pick raises CellValueChanged at
                // once instead of waiting for the cell to lose focus.
                Grid.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }

        private void OnMappingValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Mono raises this for the fixed column too when a row is added.
            if (e.ColumnIndex != OptionItems) return;
            // GetRow(e.RowIndex) relies on _rows and grid rows sharing the same index. A row
            // skipped by AddRow would shift this match.
            SetSelectedOptionFromGrid(GetRow(e.RowIndex).FixedItem.Key, RowOptions(e.RowIndex).Value.ToString());
            if (!SuppressNotifications && MappingValueChanged != null)
            {
                MappingValueChanged(this, (from row in _rows
                                           where row.FixedItem.Key == Grid.Rows[e.RowIndex].Tag.ToString()
                                           select row).First());
            }
        }

        /// <summary>
        /// Sets up combo box tool tips
        /// </summary>
        private void OnEditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            var lComboBox = e.Control as ComboBox;
            if (lComboBox == null || !EnableCBToolTip) return;
            lComboBox.DrawMode = DrawMode.OwnerDrawFixed;
            // Removing the handler before adding it means the editing control, reused from cell to
            // cell, never draws each item more than once.
            lComboBox.DrawItem -= OnDrawItem;
            lComboBox.DrawItem += OnDrawItem;
            // This handler has no matching removal before it is added, so each editing session
            // attaches it once more.
            lComboBox.DropDownClosed += DropDownClosed;
        }

        private void DropDownClosed(object sender, EventArgs e)
        {
            var lComboBox = sender as ComboBox;
            if (lComboBox == null) { return; }
            tooltip.Hide(lComboBox);
        }

        private void OnDrawItem(object sender, DrawItemEventArgs e)
        {
            // DrawItem can be raised with Index -1 when there is no item to draw.
            if (e.Index < 0) { return; }

            var lComboBox = sender as ComboBox;
            if (lComboBox == null) { return; }
            String text = lComboBox.GetItemText(lComboBox.Items[e.Index]);
            // Draw the background of the ListBox control for each item.
            e.DrawBackground();
            // Draw the current item text
            using (SolidBrush lBrush = new SolidBrush(e.ForeColor))
            {
                e.Graphics.DrawString(text, e.Font, lBrush, e.Bounds);
            }
            // If the item is selected, show its text as a tool tip.
            if ((e.State & DrawItemState.Selected) == DrawItemState.Selected)
            {
                // The selected item's text is shown as a tooltip at the bottom-right of the item,
                // since the drop-down may be too narrow to show it in full.
                tooltip.Show(text, lComboBox, e.Bounds.Right, e.Bounds.Bottom);
            }
            e.DrawFocusRectangle();
        }

        #region IDisposable Implementation

        /// <summary>
        /// Implementation of the standard dispose pattern.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Called to release resources held by this instance. Will unhook event handlers when called with true and will be a no-op  
        /// if called multiple times.
        /// </summary>
        /// <param name="disposing">
        /// If true, this is a call from Dispose, managed and unmanaged resources should be released.
        /// If false, this is a call from the finalizer, only unmanaged resources should be released.
        /// </param>
        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                //managed Resources
                if (Grid != null)
                {
                    UnhookEventHandlers();
                }

            }

            _disposed = true;
        }

        private void UnhookEventHandlers()
        {
            Grid.CellValueChanged -= OnMappingValueChanged;
            Grid.CurrentCellDirtyStateChanged -= OnCurrentCellDirtyStateChanged;
            Grid.CellToolTipTextNeeded -= OnCellToolTipTextNeeded;
            Grid.EditingControlShowing -= OnEditingControlShowing;
            Grid.CellFormatting -= OnCellFormatting;
            Grid.EditingControlShowing -= OnComboEditingControlShowing;
        }

        #endregion
    }
}
