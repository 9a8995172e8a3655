using DocumentFormat.OpenXml.Spreadsheet;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>The minimum style sheet contract to be implemented for rendering an Excel spreadsheet.</summary>
    public interface IStyleSheet
    {
        /// <summary>Defines the stylesheet rules to be applied when the spreadsheet is generated</summary>
        /// <returns>The desired <see cref="Stylesheet"/></returns>
        Stylesheet GetStyleSheet();
    }
}
