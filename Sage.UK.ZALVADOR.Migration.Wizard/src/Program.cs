/*
 * Entry point: enables visual styles and the default text rendering, then creates the migration
 * and runs it on this single-threaded apartment thread.
 */
using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.XAMLUI;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            var migration = new Migration();

            migration.Run();

        }
    }
}
