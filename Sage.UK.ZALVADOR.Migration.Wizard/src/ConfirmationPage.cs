/*
 * Shows the options the user chose as a tree. Each time the page begins, the tree is rebuilt from
 * the handler's collected contents and its text localized. The tree is then revealed in place of
 * the summary label that overlaps it in the designer layout.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    /// <summary>
    ///     Describes the user chosen options.
    /// </summary>
    public partial class ConfirmationPage : MigrationPage
    {
        public ConfirmationPage()
        {
            InitializeComponent();
            PageTitle = "#ConfirmationPage_PageTitle#";
            NextButtonCaption = "#Button_Create#";
        }

        private TreeNode FillTreeNodes()
        {
            var options = new TreeNode("#ConfirmationPage_DetailsChosenOptions#");
            Handler.Contents.BuildConfirmationInfoTree(options);
            options.ExpandAll();
            return options;
        }

        public override void OnPageBegin()
        {
            // Clearing first keeps a single root node when the user returns to this page.
            treeConfirmation.Nodes.Clear();

            treeConfirmation.SuspendLayout();
            treeConfirmation.Nodes.Add(FillTreeNodes());
            // Runs after the node is added so the placeholder keys in the new node text are
            // covered.
            ResourceUtil.UpdateTreeViewWithLocalizedText(treeConfirmation);
            treeConfirmation.ResumeLayout();

            lblSummary.Visible = false;
            treeConfirmation.Visible = true;
        }
    }
}
