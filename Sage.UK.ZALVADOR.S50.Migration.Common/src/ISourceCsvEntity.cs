namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>Interface for CSV entity to XML</summary>
    public interface ISourceCsvEntity
    {
        /// <summary>Add headings for when converting to XML</summary>
        /// <param name="headings">Headings</param>
        void AddHeadings(string[] headings);
        /// <summary>Add data to an entity</summary>
        /// <param name="rowNumber">Row number</param>
        /// <param name="fields">Row data</param>
        void AddData(int rowNumber, string[] fields);
        /// <summary>Output entity as XML</summary>
        /// <param name="writer"><see cref="IExportWriter">Export writer</see> instance</param>
        void ToXml(IExportWriter writer);
        /// <summary>Ensure all required fields have data</summary>
        /// <returns>Pass (true) or fail (false)</returns>
        bool ValidateFieldsPresent();
        /// <summary>Does the row contain any data</summary>
        /// <param name="fields">Data for a single row</param>
        /// <returns>True if the row contains no data</returns>
        bool IsRowEmpty(string[] fields);
    }
}
