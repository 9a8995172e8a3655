/*
 * Theme for a read-only summary grid: no headers, no resizing, no tab stop, white rows, and
 * selection colours equal to the normal colours so a selected row looks unchanged. Buttons are
 * left as they are.
 */
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class SageFinalPageBranding : IBranding
    {
        public void ApplyTheme(DataGridView grid)
        {
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grid.MultiSelect = false;
            grid.EnableHeadersVisualStyles = false;
            grid.TabStop = false;
            grid.ReadOnly = true;
            grid.ColumnHeadersVisible = false;
            grid.RowHeadersVisible = false;
            grid.AllowUserToResizeColumns = false;
            grid.AllowUserToResizeRows = false;
            grid.RowsDefaultCellStyle.BackColor = Color.White;
            grid.AlternatingRowsDefaultCellStyle.BackColor = Color.White;
            // Selection back and fore colours match the unselected rows, so selection is not
            // visible.
            grid.DefaultCellStyle.SelectionBackColor = Color.White;
            grid.RowsDefaultCellStyle.SelectionForeColor =  Color.FromArgb(255, 22, 25, 30);
            grid.AlternatingRowsDefaultCellStyle.ForeColor = Color.FromArgb(255, 22, 25, 30);
            grid.DefaultCellStyle.SelectionForeColor = Color.FromArgb(255, 22, 25, 30);

            grid.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None;

            // A new Font object is created on each call.
            grid.DefaultCellStyle.Font = new Font("Segoe UI", 9);
            grid.RowTemplate.Height = 26;
        }

        public void ApplyTheme(Button button, bool isDefaultButton)
        {
        }
    }
}
