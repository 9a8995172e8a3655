/*
 * Static instruction page whose constructor builds the label layout, then sets the page name and a
 * resource-key title.
 */
using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public partial class S50CASBCPInstructionPage : Sage.UK.ZALVADOR.Migration.Wizard.MigrationPage
    {
        public S50CASBCPInstructionPage()
        {
            InitializeComponent();
            PageName = "S50CASBCPInstructionPage";
            PageTitle = "#PELRERAInstructionPage_PageTitle#";
        }
    }
}
