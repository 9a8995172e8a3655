/*
 * Drives the wizard's first page, where the user picks a source and a target plugin. On load the
 * source list is filled from the plugin manager. Selecting a source refills the target list with
 * only those targets that have a converter for it. Display names are mapped back to identifiers
 * through a dictionary. Next attaches the chosen pair, refuses to continue on scan messages or a
 * missing converter, and reloads the page set only when the choice differs from the last accepted
 * one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class WelcomePage : MigrationPage
    {
        /// <summary>
        /// Maps a display name plus "_S" or "_T" to its plugin identifier, so a source and a target
        /// sharing a name stay apart: source "X" is stored as "X_S". Entries are only added, never
        /// removed when the target list is refilled.
        /// </summary>
        private Dictionary<string, string> _pluginIdentifer = new Dictionary<string, string>();

        #region Constructor

        public WelcomePage()
        {
            InitializeComponent();

            PageTitle = "#WelcomePage_PageTitle#";

            BackButtonEnabled = ButtonState.Hidden;

            ShowWarning();
        }

        #endregion

        #region Private Variables

        /// <summary>
        /// Short names accepted by the last successful Next; they stay null until then, so the
        /// first Next counts as a change unless a short name is itself null.
        /// </summary>
        private string SelectedSourcePlugin { get; set; }

        private string SelectedTargetPlugin { get; set; }

        #endregion

        #region Overridden Methods

        /// <summary>
        /// Re-attaches from the current combo selections before building the model, so the content
        /// matches what is shown; short names are filled only when a converter attached.
        /// </summary>
        public override IPageContent GetContent()
        {
            AttachPlugins();

            var content = new WelcomeModel {PageName = PageName};

            if (SourceIsConnected)
            {
                content.SourcePluginShortName = SourcePluginShortName;
            }

            if (TargetIsConnected)
            {
                content.TargetPluginShortName = TargetPluginShortName;
            }

            return content;
        }

        private void AttachPlugins()
        {
            PluginManager.Attach(GetPluginId(SourcePluginsCombo.Text, true) , GetPluginId(TargetPluginsCombo.Text, false));
        }

        public override void OnPageBegin()
        {
            // Re-entering the page restores the original culture, clears the company name and
            // detaches the converter, so an earlier choice is not left attached before Next is
            // pressed again.
            ResourceUtil.RestoreOriginalCulture();

            Handler.CompanyName = string.Empty;

            PluginManager.Detach();
        }

        /// <summary>
        /// user must select a source and target plugin before pressing next.
        /// Will reject moving along in migraiton if there is a config error.
        /// </summary>
        /// <returns></returns>
        public override bool OnNextClick()
        {
            // Attach first so Source and Target reflect the current selection. Each side's scan
            // messages are checked before the converter test, and the first message found blocks
            // Next. With no messages the toast is hidden, and a missing converter still blocks
            // moving on, with no message shown.
            AttachPlugins();

            if(SourceIsConnected && !CheckForWarnings(PluginManager.Source.PluginSelectionScan) )
                return false;

            if(TargetIsConnected && !CheckForWarnings(PluginManager.Target.PluginSelectionScan))
                return false;

            ShowWarning();

            if (PluginManager.Converter == null)
                return false;

            PluginManager.Converter.SetCulture();

            // The page set is reloaded only when a short name differs from the last accepted pair,
            // so pressing Next again with the same choice keeps the pages already loaded.
            if (PluginsChanged())
            {
                Handler.LoadPageSet();
            }

            SelectedSourcePlugin = SourcePluginShortName;

            SelectedTargetPlugin = TargetPluginShortName;

            return true;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Filling the source combo sets its SelectedIndex, which fires
        /// SourcePluginsCombo_SelectedIndexChanged and fills the target combo; the layout step must
        /// come after, because it counts the items in both combos.
        /// </summary>
        private void WelcomePage_Load(object sender, EventArgs e)
        {
            FillSourceCombo();

            FormatAvailableMigrationPaths();
        }

        /// <summary>
        /// Checks down the error collecction.
        /// reports the first error found and returns false
        /// </summary>
        /// <param name="errorMessages">e.g. source.PluginSelectionScan</param>
        /// <returns>true when errorMessages is null or empty</returns>
        private bool CheckForWarnings(IList<string> errorMessages)
        {
            if (errorMessages == null)
                return true;

            if (errorMessages.Count == 0) //no error
                return true;

            ShowWarning(errorMessages[0]);

            return false;
        }

        /// <summary>
        /// Show warning for empty string is hiding the toast. This is the default
        /// Situation.
        /// </summary>
        /// <param name="message"></param>
        private void ShowWarning(string message = "")
        {
            // Whitespace-only text also hides the toast, but it is still stored as the message.
            messageToast.Visible = !string.IsNullOrWhiteSpace(message);

            messageToast.Message = message;
        }

        private void FormatAvailableMigrationPaths()
        {
            // With exactly one source and one target, the combos are hidden but keep their
            // selections, which AttachPlugins still reads; the labels just show the same text.
            if (SingleMigrationPathOnly)
            {
                ExplanationLabel.Text = ResourceUtil.GetString("WelcomePage_ExplanationLabelOnePlugin");

                SourcePluginsCombo.Visible = false;

                TargetPluginsCombo.Visible = false;

                SingleSourceLabel.Text = SourcePluginsCombo.Text;

                SingleTargetLabel.Text = TargetPluginsCombo.Text;

                return;
            }

            ExplanationLabel.Text = ResourceUtil.GetString("WelcomePage_ExplanationLabel");

            SingleSourceLabel.Visible = false;

            SingleTargetLabel.Visible = false;

            SourcePluginsCombo.Focus();
        }

        private bool SingleMigrationPathOnly
        {
            get { return SourcePluginsCombo.Items.Count == 1 && TargetPluginsCombo.Items.Count == 1; }
        }

        private void FillSourceCombo()
        {
            var plugins = PluginManager.AvailablePlugins<ISourcePlugin>();
            foreach (ISourcePlugin plugin in plugins)
            {
                SourcePluginsCombo.Items.Add(plugin.Properties.PluginName);
                AddPluginId(plugin.Properties.PluginName, plugin.Properties.PluginIdentifier, true);
            }

            // Needs at least one source plugin; with an empty combo there is no item 0 and this
            // assignment throws.
            SourcePluginsCombo.SelectedIndex = 0;
        }

        private void FillTargetCombo(string sourcePluginNameId)
        {
            // Each call rescans all target plugins and asks the manager whether a converter exists
            // for each, reloading plugins every time; when none qualify the target combo stays
            // empty and unselected.
            TargetPluginsCombo.Items.Clear();

            var plugins = PluginManager.AvailablePlugins<ITargetPlugin>();
            foreach (ITargetPlugin plugin in plugins)
            {
                var targetIdentifier = plugin.Properties.PluginIdentifier;

                var pluginName = plugin.Properties.PluginName;

                if( PluginManager.ConverterExists(sourcePluginNameId, targetIdentifier))
                {
                    TargetPluginsCombo.Items.Add(pluginName);
                    AddPluginId(plugin.Properties.PluginName, plugin.Properties.PluginIdentifier, false);
                }
            }

            if (TargetPluginsCombo.Items.Count > 0)
            {
                TargetPluginsCombo.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Detects changes in the source plugin selection and reloads the target
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void SourcePluginsCombo_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The target list is rebuilt from the source's identifier, while the scan messages
            // come from a fresh instance found by display name. The first message is shown if
            // there is one; otherwise the toast is hidden, and with no matching plugin it is left
            // as it was.
            var sourcePluginNameId = SourcePluginsCombo.Text;

            FillTargetCombo(GetPluginId(sourcePluginNameId, true));

            var plugin = PluginManager.AvailablePlugins<ISourcePlugin>()
                    .FirstOrDefault(t => t.Properties.PluginName == sourcePluginNameId);

            if (plugin != null)
            {
                if(CheckForWarnings(plugin.PluginSelectionScan))
                    ShowWarning();
            }
        }

        /// <summary>
        /// Dereferences the attached source without a null check, so a converter must be attached
        /// before this is read.
        /// </summary>
        private string SourcePluginShortName
        {
            get
            {
                return PluginManager.Source.Properties.PluginShortName;
            }
        }

        private string TargetPluginShortName
        {
            get
            {
                return PluginManager.Target.Properties.PluginShortName;
            }
        }

        private bool SourceIsConnected
        {
            get
            {
                return PluginManager != null && PluginManager.Source != null;
            }
        }

        private bool TargetIsConnected
        {
            get
            {
                return PluginManager != null && PluginManager.Target != null;
            }
        }

        private bool PluginsChanged()
        {
            if (SelectedSourcePlugin != SourcePluginShortName)
            {
                return true;
            }

            if (SelectedTargetPlugin != TargetPluginShortName)
            {
                return true;
            }

            return false;
        }

        private void AddPluginId(string pluginName, string pluginIdentifier, bool source)
        {
            string suffix = source ? "_S" : "_T";

            var key = pluginName + suffix;
            // When two plugins on the same side share a display name, the first identifier
            // registered is kept.
            if (_pluginIdentifer.ContainsKey(key) == false)
            {
                _pluginIdentifer.Add(key, pluginIdentifier);
            }
        }

        /// <summary>
        /// Turns combo text back into an identifier; a name never registered, such as the text of
        /// an empty combo, gives an empty string.
        /// </summary>
        private string GetPluginId(string pluginName, bool source)
        {
            string suffix = source ? "_S" : "_T";

            var key = pluginName + suffix;
            if (_pluginIdentifer.ContainsKey(key))
            {
                return _pluginIdentifer[key];
            }

            return string.Empty;
        }
        #endregion
    }
}
