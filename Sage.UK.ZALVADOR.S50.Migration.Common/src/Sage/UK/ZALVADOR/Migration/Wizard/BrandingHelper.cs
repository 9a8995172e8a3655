/*
 * Applies one fixed theme, created once in the static constructor, to data grids; only grid
 * styling is exposed here.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public static class BrandingHelper
    {
        private static IBranding Theme { get; set; }

        static BrandingHelper()
        {
            Theme = new SageBranding();
        }

        public static void ApplyTheme(DataGridView grid)
        {
            Theme.ApplyTheme(grid);
        }
    }
}
