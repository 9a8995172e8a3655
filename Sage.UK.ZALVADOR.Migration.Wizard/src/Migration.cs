using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    ///     Entry point into the Migration Utility
    /// </summary>
    public class Migration
    {
        /// <summary>
        ///     This method runs the Migration Utility Wizard.
        /// </summary>
        public void Run()
        {
            // Application.Run blocks until the wizard form closes, so Run returns only after the
            // user has left the wizard.
            Application.Run(new WizardForm(new WizardHandler(new PluginManager()), "#MigrationTool_BannerTitle#"));
        }
    }
}
