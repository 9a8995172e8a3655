/*
 * Grid control contract for mapping rows: rows are added and looked up, option lists are set for
 * the whole column, options are selected by key, and the MappingValueChanged event reports changes
 * through OptionSelectionChangedEvent.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    /// <summary>
    /// The handler signature carries the sender and the IMappingRowItem involved.
    /// </summary>
    public delegate void OptionSelectionChangedEvent(object sender, IMappingRowItem rowItem);
    
    public interface IMappingControl
        {
        event OptionSelectionChangedEvent MappingValueChanged;
        void Clear();
        int RowCount();
        Boolean SuppressNotifications { get; set; }
        Boolean EnableCBToolTip { get; set; }
        IReadOnlyList<String> RowKeys();
        void AddRow(IMappingRowItem newItem);
        void SelectOption(string rowKey, string optionItemKey);
        /// <summary>
        /// Takes one option list for the whole column, unlike IMappingRowItem, which carries an
        /// OptionList per row.
        /// </summary>
        void SetupOptionItemsForWholeColumn(IEnumerable<IIndexItem> optionList);
        void PrepareGrid(string fixedHeading, string optionHeading, string noItemText);
        void RefreshGrid();
        IMappingRowItem GetRow(string rowKey);
        /// <summary>
        /// GetRow is overloaded for a string row key and an int row index.
        /// </summary>
        IMappingRowItem GetRow(int rowIndex);
        }
    }
