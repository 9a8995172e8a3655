/*
 * Checks whether every file under a folder tree is a shortcut, and carries a flag recording
 * whether a warning was given.
 */
using System.IO;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Helper class providing functions for dealing with shortcuts
    /// </summary>
    public class Shortcuts : IShortcuts
    {
        public bool AllShotcuts(string pathDocLib)
        {
            var aFiles = Directory.GetFiles(pathDocLib, "*.*", SearchOption.AllDirectories);
            var aLnk = Directory.GetFiles(pathDocLib, "*.lnk", SearchOption.AllDirectories);

            // True when both counts match, so an empty folder tree also gives true.
            return (aFiles.Length == aLnk.Length);
        }

        public bool WarningGiven { get; set; }
    }
}
