/*
 * Default theme for the wizard's data grids and buttons. Grids get full-row single selection, a
 * flat dark header, alternating shaded rows and no cell borders; buttons are coloured by their
 * enabled and default state at the moment of the call.
 */
using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class SageBranding : IBranding
    {
        public void ApplyTheme(DataGridView grid)
        {
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grid.MultiSelect = false;
            grid.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None;
            // EnableHeadersVisualStyles is set false below because WinForms ignores these header
            // colours while header visual styles are on.
            grid.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(255, 88, 93, 105);
            grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.White;
            grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            grid.ColumnHeadersHeight = 30;
            grid.RowTemplate.Height = 23;
            grid.RowsDefaultCellStyle.BackColor = Color.White;
            grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 230, 232, 236);
            grid.AlternatingRowsDefaultCellStyle.ForeColor = Color.FromArgb(255, 30, 34, 40);
            grid.DefaultCellStyle.SelectionBackColor = Color.FromArgb(255, 164, 218, 255);
            grid.DefaultCellStyle.SelectionForeColor = Color.Black;
            grid.EnableHeadersVisualStyles = false;

            // All four cell borders are removed, so rows are told apart only by the alternating
            // back colour.
            grid.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None;
            grid.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None;
        }

        public void ApplyTheme(Button button, bool IsDefaultButton)
        {
            Color buttonBluePressed = Color.FromArgb(255, 37, 91, 199);
            Color buttonGrey = Color.FromArgb(255, 244, 245, 248);
            Color buttonGreyBorder = Color.FromArgb(255, 149, 152, 163);
            Color buttonDisabled = Color.FromArgb(255, 216, 217, 220);
            Color foreColorWhite = Color.FromArgb(255, 255, 255, 255);
            Color foreColorBlack = Color.FromArgb(255, 22, 25, 30);

            // A disabled button takes this style even when it is the default button, because
            // Enabled is tested first.
            if (!button.Enabled)
            {
                button.BackColor = buttonDisabled;
                button.ForeColor = foreColorWhite;
                // FlatAppearance.BorderColor is only drawn when the button's FlatStyle is Flat,
                // which this method does not set.
                button.FlatAppearance.BorderColor = buttonDisabled;
            }
            else if (IsDefaultButton)
            {
                button.BackColor = buttonBluePressed;
                button.ForeColor = foreColorWhite;
                button.FlatAppearance.BorderColor = buttonBluePressed;
            }
            else
            {
                // Colours are read once from the current state, so a later change to Enabled needs
                // another call to restyle.
                button.BackColor = buttonGrey;
                button.ForeColor = foreColorBlack;
                button.FlatAppearance.BorderColor = buttonGreyBorder;
            }
        }
    }
}
