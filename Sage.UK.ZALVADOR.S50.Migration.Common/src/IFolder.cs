/*
 * Folder operations contract: create a directory or copy files, with flags such as MoveFiles and
 * DoNotCopySubDirs, file counters, and an Action of double held in Update.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IFolder
        {
        Action<double> Update { get; set; }

        int FileCounter { get; set; }
        int MaxFiles { get; set; }
        bool MoveFiles { get; set; }
        bool DoNotCopySubDirs { get; set; }
        bool DoNotLogWarning { get; set; }
        bool CreateDirectory(string path);
        /// <summary>
        /// sageCode defaults to an empty string, so callers can leave it out.
        /// </summary>
        bool CopyFiles(string sourceDirName, string destDirName, string sageCode = "");
        }
}
