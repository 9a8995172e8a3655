namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System.Diagnostics;
    using System.IO;

    /// <summary>
    /// Completion action that shows a file or folder in Explorer. A missing path does nothing.
    /// </summary>
    public class OpenExplorer : Contracts.ICompletionAction
    {
        public OpenExplorer()
        {
        }

        public OpenExplorer(string processText)
        {
            FileOrFolderName = processText;
        }

        public string FileOrFolderName { get; set; }

        public void Run()
        {
            if (string.IsNullOrWhiteSpace(FileOrFolderName)) return;

            // "/select," opens the parent folder with the file highlighted.
            if (File.Exists(FileOrFolderName))
            {
                Process.Start("explorer.exe", "/select,\"" + FileOrFolderName + "\"");
                return;
            }

            // Folders are opened directly. A path that exists as neither does nothing. The path is
            // quoted so that it arrives whole (Mono's argument parsing drops unquoted backslashes).
            if (Directory.Exists(FileOrFolderName))
                Process.Start("explorer.exe", "\"" + FileOrFolderName + "\"");
        }
    }
}
