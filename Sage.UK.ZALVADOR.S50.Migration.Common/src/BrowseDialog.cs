/*
 * Holds a small record pairing an entity's display name with its type and whether it supports an
 * inactive state. Also provides two helpers that open a file or folder picker seeded from a
 * TextBox and write the chosen path back into that box.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class SupportedEntity
	{
		public string DisplayName { get; private set; }
		public Type EntityType { get; private set; }
		public bool SupportsInactiveState { get; private set; }

		public SupportedEntity(string displayName, Type entityType, bool supportsInactiveState)
		{
			DisplayName = displayName;
			EntityType = entityType;
			SupportsInactiveState = supportsInactiveState;
		}
	}

    public static class BrowseDialog
    {
        public static void BrowseToFile(TextBox textboxFile,string dialogCaption, string fileFilter)
        {
            using (OpenFileDialog dlg = new OpenFileDialog())
            {
                dlg.Title = String.Format(dialogCaption);
                dlg.Filter = fileFilter;
                dlg.FilterIndex = 0;
                if (!string.IsNullOrWhiteSpace(textboxFile.Text))
                {
                    // The dialog starts from whatever the box holds; a blank box leaves the
                    // dialog's default start folder in place.
                    dlg.InitialDirectory = textboxFile.Text;
                }
                dlg.Multiselect = false;
                // With name validation and the file-exists check both off, a typed name that does
                // not exist yet is still returned.
                dlg.ValidateNames = false;
                dlg.CheckFileExists = false;
                // The box changes only on OK; Cancel leaves its text untouched.
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    textboxFile.Text = dlg.FileName;
                }
            }
        }

        public static DialogResult BrowseToFolder(TextBox textboxFolder, string dialogCaption = "")
        {
            DialogResult ret = DialogResult.Cancel;
            using (FolderBrowserDialog fbd = new FolderBrowserDialog())
            {
                fbd.ShowNewFolderButton = true;
                String strTmp = textboxFolder.Text.Trim();
                // The caption and start folder are applied only when the box names an existing
                // directory; otherwise the dialog opens with neither.
                if (Directory.Exists(strTmp))
                {
                    if (!strTmp.EndsWith(@"\")) strTmp += @"\";
                    fbd.Description = String.Format(dialogCaption);
                    fbd.SelectedPath = strTmp;
                    // SendKeys queues these keystrokes to the active window, and they are
                    // processed once the dialog below is showing.
                    SendKeys.Send("{TAB}{TAB}{RIGHT}");
                }
                ret = fbd.ShowDialog();
                if (ret == DialogResult.OK)
                {
                    textboxFolder.Text = fbd.SelectedPath;
                }
            }
            return ret;
        }

    }
}
