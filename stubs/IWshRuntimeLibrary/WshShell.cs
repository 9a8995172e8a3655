// Stand-in for the COM class IWshRuntimeLibrary.WshShell of the Windows Script Host: only
// CreateShortcut, whose shortcut object writes a Windows shortcut file (.lnk, the Shell Link
// format) that points at its TargetPath.
using System.IO;
using System.Text;

namespace IWshRuntimeLibrary
{
    public class WshShell
    {
        /// <summary>
        /// A shortcut to be saved as pathLink; the file is written by its Save.
        /// </summary>
        public object CreateShortcut(string pathLink)
        {
            return new WshShortcut(pathLink);
        }
    }

    internal class WshShortcut : IWshShortcut
    {
        public WshShortcut(string fullName)
        {
            FullName = fullName;
        }

        public string FullName { get; private set; }

        public string TargetPath { get; set; }

        /// <summary>
        /// Writes the shortcut file: the Shell Link header, then a link info block holding the
        /// target as a local path (the folder of the file is created if missing).
        /// </summary>
        public void Save()
        {
            byte[] target = Encoding.Default.GetBytes((TargetPath ?? string.Empty) + "\0");
            const int linkInfoHeaderSize = 0x1C;
            const int volumeIdSize = 0x11;
            int localBasePathOffset = linkInfoHeaderSize + volumeIdSize;
            int commonPathSuffixOffset = localBasePathOffset + target.Length;

            using (var stream = new MemoryStream())
            using (var writer = new BinaryWriter(stream))
            {
                // ShellLinkHeader: size, CLSID {00021401-0000-0000-C000-000000000046}, flags HasLinkInfo,
                // the directory attribute, no times, size or icon, shown normally, no hot key.
                writer.Write(0x4C);
                writer.Write(new byte[] { 0x01, 0x14, 0x02, 0x00, 0x00, 0x00, 0x00, 0x00, 0xC0, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x46 });
                writer.Write(0x02);
                writer.Write(Directory.Exists(TargetPath) ? 0x10 : 0x80);
                writer.Write(new byte[24]);
                writer.Write(0);
                writer.Write(0);
                writer.Write(1);
                writer.Write((short)0);
                writer.Write(new byte[10]);

                // LinkInfo: VolumeIDAndLocalBasePath, a fixed drive without label, the path and an empty suffix.
                writer.Write(commonPathSuffixOffset + 1);
                writer.Write(linkInfoHeaderSize);
                writer.Write(1);
                writer.Write(linkInfoHeaderSize);
                writer.Write(localBasePathOffset);
                writer.Write(0);
                writer.Write(commonPathSuffixOffset);
                writer.Write(volumeIdSize);
                writer.Write(3);
                writer.Write(0);
                writer.Write(0x10);
                writer.Write((byte)0);
                writer.Write(target);
                writer.Write((byte)0);

                // Terminal block of the extra data.
                writer.Write(0);
                writer.Flush();

                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(FullName)));
                File.WriteAllBytes(FullName, stream.ToArray());
            }
        }
    }
}
