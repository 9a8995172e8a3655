/*
 * Puts a mapper's fixed items and their option lists onto a mapping control and writes the user's
 * choices back. Populate prepares the control, adds a row for each fixed item and preselects
 * options from either the mapper's own mappings or a dictionary passed to the constructor, with
 * change notifications switched off meanwhile. Afterwards each change raised by the control
 * updates that dictionary, is forwarded through this class's own MappingValueChanged, and may
 * produce a warning through the notifier. UpdateMapping then copies every row's selection back to
 * the mapper, so the usual order is construct, Populate, edit, UpdateMapping.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common 
{
    public class NewMappingGrid : IMappingUI, IDisposable
    {
        /// <summary>
        /// When true, Populate leaves out fixed items that already map to something other than
        /// "UNMAPPED".
        /// </summary>
        private bool _showUnmappedOnly = false;
        private bool _disposed;
        private readonly IGenericMapper _mapper;
        private IMappingControl _grid;
        private readonly IWarningMessageNotifier _notifier;
        public bool AlreadyPopulated { get; set; }
        public event OptionSelectionChangedEvent MappingValueChanged;
        /// <summary>
        /// When non-null, this dictionary replaces the mapper's Mappings as the source of
        /// preselections and receives the user's changes. It is the caller's own instance, so those
        /// changes are visible to the caller.
        /// </summary>
        private IDictionary<IIndexItem, IIndexItem> _gridMapping;

        public bool UnmappedItemsOnly
        {
            get { return _showUnmappedOnly; }
            set { _showUnmappedOnly = value; }
        }

        public bool EnableComboBoxToolTip
        {
            // Passes straight through to the control, so the control must be set before this is
            // used.
            get { return _grid.EnableCBToolTip; }
            set { _grid.EnableCBToolTip = value; }
        }

        public IDictionary<IIndexItem, IIndexItem> GridMapping
        {
            get { return _gridMapping; }
        }

        /// <summary>
        /// Implementation of the standard dispose pattern.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Called to release resources held by this instance. Unhooks event handlers if disposing is true and they have not already been unhooked.
        /// Also will be a no-op if called multiple times.
        /// </summary>
        /// <param name="disposing">Pass true to release managed resources, false to just release unmanaged resources.</param>
        protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (disposing)
            {
                if (_grid != null)
                {
                    // Only this instance's handler is removed; the control itself is not disposed
                    // here.
                    _grid.MappingValueChanged -= OnMappingValueChanged;
                }
            }

            _disposed = true;
        }

        public NewMappingGrid(IGenericMapper mapper, IMappingControl gridControl, IWarningMessageNotifier notifier, Dictionary<IIndexItem, IIndexItem> mapping = null)
        {
            // The control has to be set first because the subscription at the end of the
            // constructor dereferences _grid.
            SetGridControl(gridControl);
            _mapper = mapper;
            _notifier = notifier;
            _gridMapping = mapping;
            _grid.MappingValueChanged += OnMappingValueChanged;
        }

        public void SetGridControl(IMappingControl gridControl)
        {
            // This only swaps the reference; the subscription made in the constructor stays on the
            // first control.
            _grid = gridControl;
        }

        public void ShowUnmappedItemsOnly()
        {
            UnmappedItemsOnly = true;
        }

        public void Populate()
        {
            // Any failure is logged and swallowed, and RefreshGrid is then skipped, so
            // AlreadyPopulated is not set by a failed run.
            try
            {
                PrepareGrid();
                if (GridMapping == null)
                {
                    PopulateRows();
                }
                else
                {
                    PopulateGridMappingRows();
                }
                RefreshGrid();
            }
            catch (Exception ex)
            {
                LogError(ex);
            }
        }

        private void PrepareGrid()
        {
            // The control's PrepareGrid rebuilds the columns and empties its row list, so a second
            // Populate starts from an empty grid.
            _grid.PrepareGrid(_mapper.FixedHeading, _mapper.OptionHeading, _mapper.NoItemText);
            if (_mapper.OptimizeGridOptions)
            {
                // With a column-wide option list, the grid control's AddRow skips building a
                // separate combo cell for each row.
                _grid.SetupOptionItemsForWholeColumn(_mapper.OptionList);
            }
        }

        private void PopulateRows()
        {
            // Every SelectOption below changes a cell value; suppressing notifications stops those
            // preselections from being reported as user changes.
            _grid.SuppressNotifications = true;
            foreach (var fixedItem in _mapper.FixedList) // fixed list is mapping file
            {
                var lAlreadyMapped = false;
                // An item is skipped when any mapping key with the same Key has a non-null value
                // other than "UNMAPPED". For example A mapped to "UNMAPPED" or to null keeps its
                // row, while A mapped to X is left out.
                if (_showUnmappedOnly)
                {
                    foreach (var key in _mapper.Mappings.Keys)
                    {
                        if (key.Key == fixedItem.Key && _mapper.Mappings[key] != null &&
                            _mapper.Mappings[key].Key != "UNMAPPED")
                            // already mapped, set to unmapped
                        {
                            lAlreadyMapped = true;
                        }
                    }
                    if (lAlreadyMapped)
                    {
                        continue; // unmapped items only, skip item
                    }
                }

                // Hidden items get no row, but the loop below still calls SelectOption for them;
                // both controls shown return early when no row has that key.
                if (!fixedItem.HasTag("HiddenItem"))
                {
                    _grid.AddRow(new MappingRowItem(fixedItem, _mapper.OptionListForItem(fixedItem)));
                }

                // A null mapping value selects the "UNMAPPED" option. If several keys share this
                // Key, each one calls SelectOption in turn and the last one decides the selection.
                foreach (var key in _mapper.Mappings.Keys) // auto map
                {
                    if (key.Key == fixedItem.Key)
                    {
                            // we found the right spot, set the option (grid value updated in selectoption)
                            _grid.SelectOption(fixedItem.Key,
                                               _mapper.Mappings[key] == null
                                                   ? "UNMAPPED"
                                                   : _mapper.Mappings[key].Key);                        
                    }
                }
            }
            _grid.SuppressNotifications = false;
        }

        // uses dictionary mapping instead of mapper mapping
        // dictionary is setup in migration wizard and passed in
        private void PopulateGridMappingRows()
        {
            // Same steps as PopulateRows, but both the filter and the preselection read the
            // dictionary passed to the constructor instead of the mapper's Mappings.
            _grid.SuppressNotifications = true;
            foreach (var fixedItem in _mapper.FixedList) // fixed list is mapping file
            {
                bool alreadyMapped = false;
                if (_showUnmappedOnly)
                {
                    foreach (var key in GridMapping.Keys)
                    {
                        if (key.Key == fixedItem.Key && GridMapping[key] != null && GridMapping[key].Key != "UNMAPPED") // already mapped, set to unmapped
                        {
                            alreadyMapped = true;
                        }
                    }
                    if (alreadyMapped)
                    {
                        continue; // unmapped items only, skip item
                    }
                }

                if (!fixedItem.HasTag("HiddenItem"))
                {
                    _grid.AddRow(new MappingRowItem(fixedItem, _mapper.OptionListForItem(fixedItem)));
                }

                foreach (var key in GridMapping.Keys) // auto map
                {
                    if (key.Key == fixedItem.Key)
                    {
                        // we found the right spot, set the option (grid value updated in selectoption)
                        _grid.SelectOption(fixedItem.Key,
                                           GridMapping[key] == null
                                               ? "UNMAPPED"
                                               : GridMapping[key].Key);
                    }
                }
            }
            _grid.SuppressNotifications = false;
        }

        private void RefreshGrid()
        {
            _grid.RefreshGrid();
            // Set only at the end of a Populate that did not throw.
            AlreadyPopulated = true;
        }

        public void UpdateMapping()
        {
            try
            {
                // Fixed items with no row, such as hidden or filtered ones, are skipped. A row
                // that was never given a selection passes a null SelectedOption to the mapper.
                // Unlike Populate, errors are logged and then rethrown.
                foreach (var key in _mapper.FixedList)
                {
                    var gridRow = _grid.GetRow(key.Key);
                    if (gridRow != null)
                    {
                        _mapper.UpdateMapping(key,gridRow.SelectedOption);
                    }
                }
            }
            catch (Exception ex)
            {
                LogError(ex);
                throw;
            }
        }

        public IMappingRowItem GetGridRow(string rowKey)
        {
            return _grid.GetRow(rowKey);
        }

        private void OnMappingValueChanged(object sender, IMappingRowItem rowitem)
        {
            // Only the first dictionary key whose Key matches the row is updated, and the indexer
            // only replaces existing entries, so a row with no matching key leaves the dictionary
            // unchanged.
            if (GridMapping != null && !_grid.SuppressNotifications) // for global mapping
            {
                foreach (var key in from fixedItem in GridMapping.Keys
                                    where fixedItem.Key == rowitem.FixedItem.Key
                                    select fixedItem)
                {
                    GridMapping[key] = rowitem.SelectedOption;
                    break;
                }
              }
            if (MappingValueChanged != null)
            {
                // The control is passed on as the sender, not this object.
                MappingValueChanged(sender, rowitem);
            }
            // Not gated by SuppressNotifications, unlike the GridMapping update above; the grid
            // control raises no change while notifications are suppressed.
            ShowWarning(rowitem);
        }

        public void ShowPostSelectionWarning(string rowTagId)
        {
            // Looks up the row by its fixed item's key and runs the same warning check as a user
            // change.
            ShowWarning(_grid.GetRow(rowTagId));
        }

        private void ShowWarning(IMappingRowItem rowitem)
        {
            // The row's fixed item description becomes the warning title. Nothing is shown when no
            // option is selected or when the mapper returns a blank message for the selected key.
            var lTitle = rowitem.FixedItem.Description;
            if(rowitem.SelectedOption != null)
            {
                var lMessage = _mapper.OptionSelectionMessage(rowitem.SelectedOption.Key);
                if(lMessage.IsBlank()) return;
                _notifier.Notify(new WarningMessageNotification(lTitle, lMessage));
            }
        }

        private void LogError(Exception ex)
        {
            // The same message id is used to fetch the text, with the mapper's Name inserted, and
            // is also passed to Error.
            Status.Error(StatusArea.Mappings, string.Format(Status.GetMessageString(1800), _mapper.Name), ex, 1800, "");
        }

        public void AddRow(IMappingRowItem newItem)
        {
            _grid.AddRow(newItem);
        }

        public void SelectOption(string rowKey, string optionItemKey)
        {
            _grid.SelectOption(rowKey, optionItemKey);
        }

        public bool SuppressNotifications
        {
            // Write-only; it sets the flag on the control that PopulateRows and
            // OnMappingValueChanged read.
            set{_grid.SuppressNotifications = value;}
        }
    }
}
