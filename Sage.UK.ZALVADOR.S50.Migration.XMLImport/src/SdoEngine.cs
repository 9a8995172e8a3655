namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using FenveTec;

    /// <summary>
    /// The SDO Engine Class.
    /// </summary>
    public class SdoEngine : ISdoEngine
    {
        /// <summary>
        /// Static field, so every SdoEngine instance shares one engine, and constructing a new
        /// instance replaces the engine held by earlier ones.
        /// </summary>
        private static SDOEngine _oSdo;

        /// <summary>
        /// Initializes a new instance of the <see cref="SdoEngine"/> class.
        /// </summary>
        public SdoEngine()
        {
            // Create the SDO Engine
            _oSdo = new SDOEngine();
        }

        /// <summary>
        /// Gets the last error from the SDO API.
        /// </summary>
        public string LastError
        {
            get
            {
                // Reads the engine's LastError object on each call and returns its Text, so the
                // value reflects the most recent SDO call.
                return _oSdo.LastError.Text;
            }
        }

        /// <summary>
        /// Workspaces Method.
        /// </summary>
        /// <returns>Workspaces the SDO API workspaces.</returns>
        public Workspaces Workspaces()
        {
            return _oSdo.Workspaces;
        }

        /// <summary>
        /// Selects a company.
        /// </summary>
        /// <param name="sageDataRootPath">The sage data root path.</param>
        /// <returns>returns root path as a string.</returns>
        public string SelectCompany(string sageDataRootPath)
        {
            // The path is passed straight to the engine, and its return value is passed back
            // unchanged.
            return _oSdo.SelectCompany(sageDataRootPath);
        }

        /// <summary>
        /// Starts logging.
        /// </summary>
        /// <param name="path">The path in which to store the log data.</param>
        /// <param name="level">The level of logging to be handled.</param>
        /// <returns>returns a bool value whether it worked.</returns>
        public bool StartLogging(string path, int level)
        {
            return _oSdo.StartLogging(path, level);
        }

        /// <summary>
        /// Creates an object as per the requirements given
        /// to it from the SDO.
        /// </summary>
        /// <param name="workspace">The workspace to use for the object.</param>
        /// <param name="objectName">The name of the object.</param>
        /// <returns>the SDO object that has been created.</returns>
        public dynamic CreateObject(WorkSpace workspace, string objectName)
        {
            // ESubmissionSetting has its own factory call on the workspace, so it bypasses the
            // generic CreateObject by name; this branch runs before the null check, so a null
            // workspace fails here.
            if (objectName == ("ESubmissionSetting"))
            {
                return (ESubmissionSetting)workspace.CreateESubmissionSetting();
            }

            // For every other object name, a null workspace yields null instead of an exception.
            if (workspace == null)
            {
                return null;
            }

            return workspace.CreateObject(objectName);
        }

        /// <summary>
        /// Releases the specified SDO engine.
        /// </summary>
        public void Release()
        {
            // ReleaseComObject is called repeatedly until the reference count reaches zero. After
            // that the shared engine cannot be used by any instance until a new SdoEngine is
            // constructed.
            do
            {
                // Attempting to release the interoperable variable _oSdo again and again till it is properly freed
            }
            while (System.Runtime.InteropServices.Marshal.IsComObject(_oSdo) && System.Runtime.InteropServices.Marshal.ReleaseComObject(_oSdo) != 0);
        }
    }
}
