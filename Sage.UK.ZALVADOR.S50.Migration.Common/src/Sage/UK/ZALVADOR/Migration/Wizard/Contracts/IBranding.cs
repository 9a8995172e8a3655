/*
 * Applies a visual theme to grids and to buttons, with a flag for default buttons.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    interface IBranding
    {
        void ApplyTheme(DataGridView grid);
        void ApplyTheme(Button button, bool isDefaultButton);
    }
}
