namespace IWshRuntimeLibrary
{
    #region Using Directives

    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    #endregion

    /// <summary>
    /// Defines the IWshShortcut interface
    /// </summary>
    [ComImport]
    [Guid("F935DC23-1CF0-11D0-ADB9-00C04FD58A0B")]
    [DefaultMember("FullName")]
    [TypeIdentifier]
    public interface IWshShortcut
    {
        #region Public Properties

        /// <summary>
        /// Gets the full name of the object
        /// </summary>
        [DispId(0)]
        string FullName
        {
            // The DispId values must match the COM interface; changing one breaks late-bound calls
            // to the shortcut object.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(0)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;            
        }

        /// <summary>
        /// Gets or sets the target path to the actual shortcut file.
        /// </summary>
        [DispId(1005)]
        string TargetPath
        {
            // Strings cross the COM boundary as BSTR in both the getter and the setter.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1005)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            
            // Setting the target path does not write the shortcut file; Save must be called after
            // it.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1005)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;            
        }

        #endregion

        #region Public Methods and Operators

        /// <summary>
        /// Saves the shortcut file
        /// </summary>
        [DispId(2001)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Save();

        #endregion
    }
}
