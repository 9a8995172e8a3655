// Stand-in for the interface IWshRuntimeLibrary.IWshShortcut of the Windows Script Host interop
// assembly: the members of a shortcut the Sage50CA plug-in uses.
namespace IWshRuntimeLibrary
{
    using System.Runtime.InteropServices;

    [ComImport]
    [Guid("F935DC23-1CF0-11D0-ADB9-00C04FD58A0B")]
    public interface IWshShortcut
    {
        /// <summary>
        /// The path the shortcut points at.
        /// </summary>
        [DispId(1005)]
        string TargetPath { get; set; }

        /// <summary>
        /// Writes the shortcut file.
        /// </summary>
        [DispId(2001)]
        void Save();
    }
}
