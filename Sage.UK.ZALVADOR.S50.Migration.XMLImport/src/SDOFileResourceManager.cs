namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using FenveTec;

    /// <summary>
    /// This class allocates and then releases all resources that need to be freed manually in the SDO API, to avoid memory leak issues
    /// </summary>
    public class SDOFileResourceManager
    {
        /// <summary>
        /// Passed to the SDO open call cast to OpenMode, so each file is opened in the simultaneous
        /// backup and regular access mode.
        /// </summary>
        private const int SimultaneousBackupRegularAccess = 65;

        /// <summary>
        /// Names queued by AddResources, in the order given; nothing is opened until
        /// ObtainResources runs.
        /// </summary>
        private readonly List<string> _resources = new List<string>();
        /// <summary>
        /// Keyed by file name, so a name queued twice makes Dictionary.Add throw inside
        /// ObtainResources.
        /// </summary>
        private readonly Dictionary<string, dynamic> _files = new Dictionary<string, dynamic>();

        /// <summary>
        /// Destructor
        /// </summary>
        ~SDOFileResourceManager()
        {
            // Only empties the collections; the COM objects are released solely by
            // ReleaseResources.
            _files.Clear();
            _resources.Clear();
        }

        /// <summary>
        /// Add simple string names and obtain the associated resource
        /// </summary>
        /// <param name="filenames">List of filenames, eg. "SLCus2" etc.</param>
        public void AddResources(IEnumerable<string> filenames)
        {
            // Add the resources to a list - this allows us to pass different types in future if required.
            foreach (var filename in filenames)
            {
                _resources.Add(filename);
            }
        }

        /// <summary> 
        /// obtain the resources (SDO files) required for the cache to function 
        /// </summary>
        /// <returns>Returns 'true' on success</returns>
        public bool ObtainResources()
        {
            // Every queued name is turned into a file object before any is opened, so a failure to
            // open can release the whole set in one pass.
            foreach (var filename in _resources)
            {
                // For now, just open the resource as a file as that's all we can do.
                _files.Add(filename, SDO.CreateFileObject(filename));
            }

            // Now that all resources are summoned, let's open all the files and ensure they work
            foreach (var file in _files)
            {
                // One failed open rolls back every file created so far, including ones that opened
                // successfully, and the caller gets false.
                if (!Open(file.Value))
                {
                    ReleaseResources();
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Release all currently open resources
        /// </summary>
        /// <returns>Returns 'true' on success</returns>
        public bool ReleaseResources()
        {
            foreach (var file in _files)
            {
                try
                {
                    // A null entry stops the loop and returns false, so files after it are neither
                    // closed nor released.
                    if (file.Value == null)
                    {
                        return false;
                    }

                    // The file is closed before its COM reference is released, because the close
                    // call needs a live object.
                    Close(file.Value);

                    // Now release the underlying COM interop resource associated with this file
                    while (Marshal.IsComObject(file.Value) && Marshal.ReleaseComObject(file.Value) != 0) { }
                }
                catch (Exception ex)
                {
                    // A failure on one file is reported and the loop continues, so the remaining
                    // files are still released.
                    Common.ApplicationConfig.ProcessException(this, ex);
                }
            }

            // Force all garbage to be collected
            GC.Collect();
            // Finalizers can drop further COM references, so a second collection picks up whatever
            // they freed.
            GC.WaitForPendingFinalizers();
            GC.Collect();
            
            // All resources released
            return true;
        }

        /// <summary>
        /// Open a file for Simultaneous Backup and Regular Access
        /// </summary>
        /// <param name="file">SDO File variable</param>
        /// <returns>returns 'true' on success</returns>
        static bool Open(dynamic file)
        {
            // A null file counts as a failed open rather than throwing.
            if (file == null)
            {
                return false;
            }

            // OpenMode 65 = SBRA

            return file.open((OpenMode)SimultaneousBackupRegularAccess);
        }

        /// <summary>
        /// Close a file
        /// </summary>
        /// <param name="file">File to close</param>
        static void Close(dynamic file)
        {
            // A null file is skipped so that a partly built set can still be released.
            if (file == null)
            {
                return;
            }

            file.close();
        }
    }
}
