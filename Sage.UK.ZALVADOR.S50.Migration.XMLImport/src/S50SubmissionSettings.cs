using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /**
 * Submission settings container
 */
    [System.Xml.Serialization.XmlRoot("ESubmissionSettings")]
    public class S50SubmissionSettings : S50Base
    {
        #region Member variables

        /** 
     * Reference to SDO object submission settings
     */
        private readonly FenveTec.ESubmissionSetting _object;

        /** 
     * Destruction flag
     */
        private bool _disposed;

        /** 
     * Resource Manager
     */
        static SDOFileResourceManager _rm;

        #endregion

        #region Destructor

        /// <summary>
        /// Only records that disposal has happened and defers the rest to the base class; the flag
        /// is set even when disposing is false, so it marks both explicit disposal and
        /// finalisation.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            _disposed = true;
            base.Dispose(disposing);
        }

        #endregion

        #region Constructor 

        /**
     * @brief Constructor 
     * 
     * The constructor handles the creation of the object
     * 
     * @pre -
     * @post -
     * 
     * @param None 
     * 
     * @return None 
     * 
     */
        public S50SubmissionSettings()
        {
            // The SDO object is created once per instance and is read-only afterwards, so Load and
            // Update always act on this same object.
            _object = SDO.CreateESubmissionSettingObject();
        }

        #endregion

        #region Public Static Methods

        /*
     * Comment in base class
     */
        public static S50SubmissionSettings FromXml(ref XmlReader reader)
        {
            // A fresh XMLBase is used for each call, so no reader state carries over between
            // records.
            XMLBase xmlBase = new XMLBase();
            return xmlBase.FromXml<S50SubmissionSettings>(ref reader);
        }

        #endregion

        /**
     * Class elements
     */
        #region Public properties

        /**
     * File resources to store locally
     */
        public static string[] FileResources => new string[] { "ESubmissionSetting" };

        #endregion

        #region Public Methods
        /**
     * Opens SDO resources
     */
        public static bool OpenResources()
        {
            // The resource manager is held in a static field, so every instance shares one set of
            // opened file resources, and ReleaseResources must be called with that same manager
            // after all instances are finished.
            return OpenResources(out _rm, FileResources);
        }

        /**
     * Closes SDO resources 
     */
        public static bool ReleaseResources()
        {
            // Passes whatever OpenResources stored; if OpenResources was never called, the static
            // field is still null.
            return ReleaseResources(_rm);
        }

        /**
     * @brief Loads from current storage
     * 
     * The method loads from a given storage mechanism, as determined
     * by the setting in the Activation SDO object
     * 
     * @pre Activation setup
     * @post -
     * 
     * @param void
     * 
     * @return void
     * 
     */
        public void Load()
        {
            // Loads into the SDO object only; the public properties of this class are not filled
            // from it here.
            _object.Load();
        }

        /**
     * @brief Updates from current storage
     * 
     * The method updates the data resource as determined by the setting 
     * in the Activation object. 
     * 
     * @pre Activation setup
     * @post -
     * 
     * @param void
     * 
     * @return void
     * 
     */
        public bool Update()
        {
            // Writes the SDO object's own state, not these properties, so values read from XML
            // need copying across first to be saved.
            return _object.Update();
        }
        #endregion


        #region Public properties

        /** 
    * Email
    */
        public string Email { get; set; }

        /** 
    * Fax
    */
        public string Fax { get; set; }

        /** 
    * Forenames
    */
        public string Forenames { get; set; }

        /** 
    * Password
    */
        public string Password { get; set; }

        /** 
    * Salutation
    */
        public string Salutation { get; set; }

        /** 
    * Sender Type
    */
        public byte Sendertype { get; set; }

        /** 
    * Submit As Agent
    */
        public bool Submitasagent { get; set; }

        /** 
    * Surname
    */
        public string Surname { get; set; }

        /** 
    * Tax Office Number
    */
        public string Taxofficenumber { get; set; }

        /** 
    * Tax Office Reference
    */
        public string Taxofficereference { get; set; }

        /** 
    * Telephone
    */
        public string Telephone { get; set; }

        /** 
    * User ID
    */
        public string Userid { get; set; }

        #endregion
    }
}
