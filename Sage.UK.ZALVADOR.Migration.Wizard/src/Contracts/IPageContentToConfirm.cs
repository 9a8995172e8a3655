/*
 * Lets page content supply a tree node summarising what the user should confirm.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public interface IPageContentToConfirm
    {
        TreeNode ContentToConfirm();
    }
}
