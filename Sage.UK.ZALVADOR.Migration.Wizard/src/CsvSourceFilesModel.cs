/*
 * Page model holding the chosen transactions CSV file name, shown as one line on the confirmation
 * tree.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class CsvSourceFilesModel : IPageContent, IPageContentToConfirm
    {
        public string PageName { get; set; }
        public string TransactionsCsvFileName { get; set; }

        public TreeNode ContentToConfirm()
        {
            // A null file name still yields the label node, with nothing after the label.
            return new TreeNode("#ConfirmationPage_TransCsvFile# " + TransactionsCsvFileName);
        }
    }
}
