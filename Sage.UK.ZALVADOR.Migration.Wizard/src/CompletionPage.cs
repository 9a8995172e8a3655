/*
 * Shows the last wizard page. It reads the completion screen from the target plugin, fills the
 * header and body labels, and gives each completion item's action the source and target plugins
 * and the collected page contents. It then stacks group boxes down ResultPanel. The error and
 * warning groups appear only when an item of that severity exists, while the notification group is
 * added whenever a screen is present. NewGroupTopCoordinate is shared between successive
 * CreateGroup calls and decides where each box lands.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using WizardResources = Sage.UK.ZALVADOR.Migration.Wizard.Properties.Resources;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class CompletionPage : MigrationPage
    {
        public CompletionPage()
        {
            InitializeComponent();

            PageTitle = "Migration Complete";

            NextButtonCaption = "Close";

            // Set in the constructor, so the page counts as finished from creation, before
            // OnPageBegin ever runs.
            Finished = true;
        }

        private ICompletionScreen Screen { get; set; }

        /// <summary>
        ///     Takes the completion screen from the target plugin, shows its header and body text, passes the plugins and
        ///     contents to the actions of the completion items and builds groups of items for errors, for warnings and for
        ///     notifications.
        /// </summary>
        public override void OnPageBegin()
        {
            // With no plugin manager, target or screen the method stops here, leaving the designer
            // text in both labels and Screen null; the severity checks below read Screen, so they
            // must not run before it is set.
            if (PluginManager?.Target?.GetCompletionScreen() == null)
                return;

            Screen = PluginManager.Target.GetCompletionScreen();

            lblCompletionScreenHeader.Text = Screen.HeaderText;
            lblCompletionScreenBody.Text = Screen.BodyText;

            // Actions are optional capabilities: an action implementing neither interface is left
            // untouched, and one implementing both receives plugins and contents.
            foreach (var completionScreenItem in Screen.CompletionItems)
            {
                var actionPlugins = completionScreenItem.Action as ICompletionActionWithPlugins;
                actionPlugins?.PassInPlugins(PluginManager.Source, PluginManager.Target);

                var actionContents = completionScreenItem.Action as ICompletionActionWithContents;
                actionContents?.PassInContents(Handler.Contents);
            }

            // Removes group boxes left from an earlier visit before the new ones are added.
            ClearPage();

            // Errors come first: when any exist, a group is built for the Error severity,
            // and any warnings follow in their own group.
            if (MigrationErrorsExist)
            {
                CreateGroup(
                    @"Here are the errors and warnings that you may want to address before proceeding:",
                    CompletionScreenItemSeverity.Error, WizardResources.Error);
            }
            if (MigrationWarningsExist)
            {
                CreateGroup(
                    @"Here are the warnings that you may want to address before proceeding:",
                    CompletionScreenItemSeverity.Warning, WizardResources.Warning);
            }

            CreateGroup(@"You can:", CompletionScreenItemSeverity.Notification, WizardResources.StatusInformation_16x);
        }

        private void ClearPage()
        {
            ResultPanel.Controls.Clear();
        }

        private int NewGroupTopCoordinate;

        private const int ContentColumn = 0;

        private void CreateGroup(string heading, CompletionScreenItemSeverity severity, Image icon)
        {
            // The box gets the full item list together with the severity, and is placed at the
            // current running top in the left column.
            var gb = new CompletionResultToastedGroupBox(heading, Screen.CompletionItems, severity)
            {
                Top = NewGroupTopCoordinate,
                Left = ContentColumn,
                Width = 600
            };

            ResultPanel.Controls.Add(gb);

            // Advances the next box's top by this box's height plus a 15-pixel gap; e.g. a
            // 120-high box at top 0 puts the next at 135, while a box of height 0 adds no gap.
            NewGroupTopCoordinate += gb.Height + (gb.Height == 0 ? 0 : 15);
        }

        private bool MigrationErrorsExist => Screen.CompletionItems.Any(csi => csi.Severity == CompletionScreenItemSeverity.Error);

        private bool MigrationWarningsExist => Screen.CompletionItems.Any(csi => csi.Severity == CompletionScreenItemSeverity.Warning);
    }
}
