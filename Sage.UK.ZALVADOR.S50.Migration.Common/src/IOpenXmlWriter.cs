using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Writes spreadsheets with preferred formatting (highlighted header rows and unlocked rows)
    /// </summary>
    public interface IOpenXmlWriter
    {
        // Called first
        void StartWorkBook();
        // Called last
        void EndWorkBook();
        // Called first for each sheet
        void StartSheet(string sheetName);

        // Writes any post load stuff like adding data validations (dropdowns, limiting character input length etc)
        void EndSheet(object dataValidations);
        // Called once per sheet to write headers
        void WriteHeaderRow(IEnumerable<object> headers);
        // Called for each cell that cannot be edited
        void WriteHiddenRow(IEnumerable<object> rowData);
        // Called for each cell that has been edited (hence unlocked)
        void WriteDataRow(IEnumerable<object> rowData);
    }
}
