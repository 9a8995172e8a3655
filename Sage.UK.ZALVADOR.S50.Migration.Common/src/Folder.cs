using System;
using System.IO;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Creates folders and copies (or moves) a folder's files into another, counting each file
    /// against MaxFiles for the progress callback.
    /// </summary>
    public class Folder : IFolder
    {
        public Action<double> Update { get; set; }

        public int FileCounter { get; set; }
        public int MaxFiles { get; set; }
        public bool MoveFiles { get; set; }
        public bool DoNotCopySubDirs { get; set; }
        public bool DoNotLogWarning { get; set; }

        public bool CreateDirectory(string path)
        {
            Directory.CreateDirectory(path);
            return true;
        }

        /// <summary>
        /// Copies (or, with MoveFiles, moves) the files of sourceDirName into destDirName, which is
        /// created if missing, then its subfolders unless DoNotCopySubDirs.
        /// </summary>
        public bool CopyFiles(string sourceDirName, string destDirName, string sageCode = "")
        {
            CreateDirectory(destDirName);
            foreach (var file in Directory.GetFiles(sourceDirName))
            {
                var destFile = Path.Combine(destDirName, Path.GetFileName(file));
                if (MoveFiles) File.Move(file, destFile);
                else File.Copy(file, destFile, true);
                FileCounter++;
                if (MaxFiles > 0) Update?.Invoke(FileCounter / (double)MaxFiles);
            }

            if (!DoNotCopySubDirs)
            {
                foreach (var dir in Directory.GetDirectories(sourceDirName))
                {
                    CopyFiles(dir, Path.Combine(destDirName, Path.GetFileName(dir)), sageCode);
                }
            }
            return true;
        }
    }
}
