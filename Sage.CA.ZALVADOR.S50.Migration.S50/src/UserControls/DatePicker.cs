using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.UserControls
{
    /// <summary>
    /// Date entry of the options page: a date picker shown in the company's short date format
    /// (CustomFormat) and limited to MinDate..MaxDate.
    /// </summary>
    public class DatePicker : DateTimePicker
    {
    }
}
