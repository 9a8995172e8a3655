using System;
using System.Globalization;
using System.IO;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public static class CommonFunctions
    {
        /// <summary>
        /// Full path of folder\name yyyy-MM-dd HH-mm-ss.ext (no stamp when
        /// ApplicationConfig.SkipDateTimeStamp()). #Key# tokens in the name are replaced first, so
        /// names built from templates read as plain words.
        /// </summary>
        public static string DateTimeStampFile(string folder, string name, string extension)
        {
            var stamp = ApplicationConfig.SkipDateTimeStamp() ? string.Empty : " " + DateTime.Now.ToString("yyyy-MM-dd HH-mm-ss", CultureInfo.InvariantCulture);
            var fileName = string.Format(CultureInfo.InvariantCulture, "{0}{1}.{2}", ResourceUtil.ReplaceString(name), stamp, extension);
            return Path.Combine(folder ?? string.Empty, fileName);
        }

        /// <summary>
        /// Free bytes available to the user on the drive that holds the path.
        /// </summary>
        public static double TotalFreeDiskSpace(string path)
        {
            return new DriveInfo(Path.GetPathRoot(Path.GetFullPath(path))).AvailableFreeSpace;
        }
    }
}
