/*
 * Confirmation page that only runs its designer layout, which sets the page name and size, and
 * takes all other behaviour from ConfirmationPage.
 */
using System.Windows.Forms;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using MigrationWizard = Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public partial class S50CAConfirmationPage : Sage.UK.ZALVADOR.Migration.Wizard.ConfirmationPage
    {
        public S50CAConfirmationPage()
        {
            InitializeComponent();
        }
    }
}
