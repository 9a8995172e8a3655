/*
 * Extracts every file entry of a zip archive into a folder through SharpZipLib, optionally using a
 * password. Directories are created as needed, and entries whose resolved path falls outside the
 * output folder are skipped. The archive and its file stream are closed in the finally block even
 * when extraction throws.
 */
using System;
using System.IO;
using ICSharpCode.SharpZipLib.Core;
using ICSharpCode.SharpZipLib.Zip;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public static class ZipHelper
    {
        public static void ExtractZipContent(string FileZipPath, string password, string OutputFolder)
        {
            ZipFile file = null;
            try
            {
                FileStream fs = File.OpenRead(FileZipPath);
                file = new ZipFile(fs);
                if (!string.IsNullOrEmpty(password))
                {
                    file.Password = password;
                }
                // A null or empty folder means the current directory. The trailing separator stops
                // a sibling folder such as C:\outside from passing the prefix check for C:\out.
                string baseFolder = Path.GetFullPath(string.IsNullOrEmpty(OutputFolder) ? "." : OutputFolder);
                if (!baseFolder.EndsWith(Path.DirectorySeparatorChar.ToString()))
                {
                    baseFolder += Path.DirectorySeparatorChar;
                }
                foreach (ZipEntry zipEntry in file)
                {
                    if (!zipEntry.IsFile)
                    {
                        continue;
                    }
                    String entryFileName = zipEntry.Name;

                    // Combining with an empty string keeps entry paths relative to the current
                    // directory, which matches the "." base above. For example, with C:\out, an
                    // entry named ../x.txt resolves to C:\x.txt, fails the prefix check and is
                    // skipped.
                    String fullZipToPath = Path.GetFullPath(Path.Combine(OutputFolder ?? string.Empty, entryFileName));
                    if (!fullZipToPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase))
                    {
                        continue;
                    }

                    // A new 4096-byte buffer is made for each entry, and StreamUtils.Copy moves
                    // the data through it in chunks.
                    byte[] buffer = new byte[4096];
                    Stream zipStream = file.GetInputStream(zipEntry);

                    string directoryName = Path.GetDirectoryName(fullZipToPath);
                    if (directoryName.Length > 0)
                        Directory.CreateDirectory(directoryName);

                    // Unzip file in buffered chunks.
                    // The "using" will close the stream even if an exception occurs.
                    using (FileStream streamWriter = File.Create(fullZipToPath))
                    {
                        StreamUtils.Copy(zipStream, streamWriter, buffer);
                    }
                }
            }
            finally
            {
                if (file != null)
                {
                    file.IsStreamOwner = true; // Makes close also shut the underlying stream
                    file.Close(); // Ensure we release resources
                }
            }
        }
    }
}
