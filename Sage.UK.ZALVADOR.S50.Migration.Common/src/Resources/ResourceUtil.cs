using System.Globalization;
using System.Resources;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Resources
{
    /// <summary>
    /// Looks up display text in the neutral string table (Resources/Strings.resx). Keys are given
    /// plain ("Key") or wrapped in hashes ("#Key#"); text may hold any number of #Key# tokens.
    /// Cultures without a table of their own fall back to the neutral one.
    /// </summary>
    public static class ResourceUtil
    {
        private static readonly ResourceManager Strings = new ResourceManager("Sage.UK.ZALVADOR.S50.Migration.Common.Resources.Strings", typeof(ResourceUtil).Assembly);

        /// <summary>
        /// A token is a key between two hashes; keys hold letters, digits and underscores.
        /// </summary>
        private static readonly Regex Token = new Regex("#([A-Za-z0-9_]+)#", RegexOptions.Compiled);

        /// <summary>
        /// Culture and UI culture of the thread before the first SetNewCulture.
        /// </summary>
        private static CultureInfo _originalCulture;
        private static CultureInfo _originalUICulture;

        /// <summary>
        /// Returns the text for a key given as "Key" or "#Key#". An unknown key is returned as given.
        /// </summary>
        public static string GetString(string key)
        {
            if (string.IsNullOrEmpty(key)) return key;

            var name = key.Length > 2 && key[0] == '#' && key[key.Length - 1] == '#' ? key.Substring(1, key.Length - 2) : key;
            return Strings.GetString(name, CultureInfo.CurrentUICulture) ?? key;
        }

        /// <summary>
        /// Replaces every #Key# token whose key is in the table; other text, and tokens with
        /// unknown keys, stay as they are.
        /// </summary>
        public static string ReplaceString(this string text)
        {
            if (string.IsNullOrEmpty(text) || text.IndexOf('#') < 0) return text;

            return Token.Replace(text, match => Strings.GetString(match.Groups[1].Value, CultureInfo.CurrentUICulture) ?? match.Value);
        }

        /// <summary>
        /// Replaces the tokens in the Text of the control and of every control under it. Text
        /// already replaced holds no tokens, so calling this again changes nothing.
        /// </summary>
        public static void UpdateControlsWithLocalizedText(this Control control)
        {
            if (control == null) return;

            var text = ReplaceString(control.Text);
            if (text != control.Text) control.Text = text;

            // Lists filled with #Key# items (e.g. the options page's fiscal years) show their text.
            var comboBox = control as ComboBox;
            if (comboBox != null && comboBox.DataSource == null)
            {
                for (var i = 0; i < comboBox.Items.Count; i++)
                {
                    var item = comboBox.Items[i] as string;
                    var replaced = ReplaceString(item);
                    if (replaced != item) comboBox.Items[i] = replaced;
                }
            }

            foreach (Control child in control.Controls)
            {
                UpdateControlsWithLocalizedText(child);
            }
        }

        /// <summary>
        /// Replaces the tokens in the text of every node of the tree.
        /// </summary>
        public static void UpdateTreeViewWithLocalizedText(TreeView treeView)
        {
            UpdateNodesWithLocalizedText(treeView.Nodes);
        }

        private static void UpdateNodesWithLocalizedText(TreeNodeCollection nodes)
        {
            foreach (TreeNode node in nodes)
            {
                var text = ReplaceString(node.Text);
                if (text != node.Text) node.Text = text;
                UpdateNodesWithLocalizedText(node.Nodes);
            }
        }

        /// <summary>
        /// Sets the culture of the current thread; the culture it had before the first call is kept
        /// for RestoreOriginalCulture.
        /// </summary>
        public static void SetNewCulture(CultureInfo culture)
        {
            if (_originalCulture == null)
            {
                _originalCulture = Thread.CurrentThread.CurrentCulture;
                _originalUICulture = Thread.CurrentThread.CurrentUICulture;
            }

            Thread.CurrentThread.CurrentCulture = culture;
            Thread.CurrentThread.CurrentUICulture = culture;
        }

        /// <summary>
        /// Puts back the culture the thread had before SetNewCulture; does nothing if it was never called.
        /// </summary>
        public static void RestoreOriginalCulture()
        {
            if (_originalCulture == null) return;

            Thread.CurrentThread.CurrentCulture = _originalCulture;
            Thread.CurrentThread.CurrentUICulture = _originalUICulture;
        }
    }
}
