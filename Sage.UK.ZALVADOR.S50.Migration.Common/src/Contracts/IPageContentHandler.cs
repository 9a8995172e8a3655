/*
 * Page content store with add, delete, clear and lookup by page name, plus
 * BuildConfirmationInfoTree, which takes a WinForms TreeNode root and returns a TreeNode.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IPageContentHandler
        {
        void AddContent(IPageContent content);
        void DeleteContent(IPageContent content);
        void ClearContent();
        IPageContent PageContent(string pageName);
        TreeNode BuildConfirmationInfoTree(TreeNode rootNode);
        }
        
    }
