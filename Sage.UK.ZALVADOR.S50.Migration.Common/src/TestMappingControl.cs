/*
 * Implements the mapping control contract in memory, with no grid: rows are kept in a list,
 * selecting an option sets it on the row directly and raises MappingValueChanged unless
 * notifications are suppressed, and the layout methods do nothing. It lets NewMappingGrid run its
 * populate and update steps without a window.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class TestMappingControl : IMappingControl
    {
        public event OptionSelectionChangedEvent MappingValueChanged;
        public bool SuppressNotifications { get; set; }
        public bool EnableCBToolTip { get; set; }

        private readonly List<IMappingRowItem> _rows = new List<IMappingRowItem>();

        public void Clear()
        {
            _rows.Clear();
        }

        public int RowCount()
        {
            return _rows.Count;
        }

        public IReadOnlyList<string> RowKeys()
        {
            return new ReadOnlyCollection<string>(_rows.Select(row => row.FixedItem.Key).ToList());
        }

        public void AddRow(IMappingRowItem newItem)
        {
            // No filtering or duplicate check: rows with empty descriptions or repeated keys are
            // all added, and GetRow by key then returns the first of them.
            _rows.Add(newItem);
        }

        public void SelectOption(string rowKey, string optionItemKey)
        {
            var row = GetRow(rowKey);
            if (row==null)return;
            // Each option with a matching key sets the selection and raises its own event, so with
            // duplicates the last one wins. An unknown option key changes nothing and raises
            // nothing.
            foreach (var item in (from item in row.OptionList
                                  where item.Key == optionItemKey
                                  select item))
            {
                row.SelectedOption = item;
                if (!SuppressNotifications && MappingValueChanged != null)
                {
                    MappingValueChanged(this, row);
                }
            }
        }

        public IMappingRowItem GetRow(string rowKey)
        {
            return (from row in _rows
                    where row.FixedItem.Key == rowKey
                    select row).FirstOrDefault();
        }

        public IMappingRowItem GetRow(int rowIndex)
        {
            // An out-of-range index gives null instead of throwing.
            if (rowIndex < 0 || rowIndex >= _rows.Count) return null;
            return _rows.ElementAt(rowIndex);
        }

        /// <summary>
        /// This parameterless overload is not needed by NewMappingGrid and does nothing.
        /// </summary>
        public void PrepareGrid()
        {
            
        }

        public void SetupOptionItemsForWholeColumn(IEnumerable<IIndexItem> optionList)
        {
            
        }

        public void PrepareGrid(string fixedHeading, string optionHeading, string noItemText)
        {
            
        }

        public void RefreshGrid()
        {
            
        }
    }
}
