/*
 * Page model holding the output folder, shown as one line on the confirmation tree.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class OutputFolderModel : IPageContent, IPageContentToConfirm
    {
        public string PageName { get; set; }
        public string OutputFolder { get; set; }

        public TreeNode ContentToConfirm()
        {
            return new TreeNode("#ConfirmationPage_OutputFolder# " + OutputFolder);
        }
    }
}
