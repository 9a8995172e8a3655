using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>An interface for a 'Target' entity that allows rendering.</summary>
    /// <remarks>
    /// Types that inherit from this interface can be rendered directly to worksheet or CSV. This interface applies to
    /// all 'Target' entities and not just those used specifically for Excel. A 'Target' entity is entity that perhaps
    /// may be difficult to represent in a .NET framework (e.g Opening Balances) but nevertheless will require rendering
    /// to CSV or Workbook. As a result this interface does not assume that the consumer uses the Microsoft.Office.Interop.Excel
    /// interop in order to be rendered to an Excel file.
    /// </remarks>
    public interface ITargetEntity
    {
        /// <summary>
        /// Friendly and API headers should line up with FieldValues and Fields in count and order.
        /// </summary>
        IEnumerable<string> FriendlyFieldHeaders();
        IEnumerable<string> ApiFieldHeaders();
        IEnumerable<string> FieldValues();
        IEnumerable<object> Fields();
        /// <summary>
        /// Returns validations as an untyped object, matching IOpenXmlWriter.EndSheet.
        /// </summary>
        object GetDataValidations();
        string EntityId();
        string EntityName();
        string DisplayName();
        string ReportingName();
        /// <summary>
        /// Sets sheet or report order among entities.
        /// </summary>
        int DisplayOrderNumber();
        /// <summary>
        /// Returns a copy so rows can be changed without altering the source entity.
        /// </summary>
        ITargetEntity Clone();
    }
}
