namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IMappingUI
        {
        /// <summary>
        /// Query the UI to filter to show only items which have a value to map in the source
        /// </summary>
        void ShowUnmappedItemsOnly();

        /// <summary>
        /// Set the grid before Populate.
        /// </summary>
        void SetGridControl(IMappingControl gridControl);
        void Populate();

        /// <summary>
        /// Shows a warning for the row with this tag id.
        /// </summary>
        void ShowPostSelectionWarning(string rowTagId);
        }
    }
