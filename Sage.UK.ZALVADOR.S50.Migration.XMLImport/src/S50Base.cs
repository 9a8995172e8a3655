using System;
using System.Runtime.InteropServices;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using FenveTec;
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System.Xml.Serialization;

    /// <summary>
    /// Holds the COM record or file object and its Fields collection, and frees both when disposed.
    /// </summary>
    public class S50Base : XMLBase
    {
        protected ISDOFile FileBaseObject;
        protected ISDORecord RecordBaseObject;
        private Fields _fields;
        private bool _disposed;

        /// <summary>
        /// Disposal runs only once, and exceptions from releasing are reported rather than
        /// rethrown, so Dispose never throws from here.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }


            // Release the SDO resources.
            try
            {
                SDORelease();
            }
            catch (Exception e)
            {
                ApplicationConfig.ProcessException(this, e);
            }
            _disposed = true;
        }
        /// <summary>
        /// Create the object itself. This is the C# replacement for the VBScript CreateObject command.
        /// </summary>
        protected ISDORecord CreateRecordBaseObject(string objectname)
        {
            // Whichever of the two create methods runs last sets the shared _fields collection.
            RecordBaseObject = SDO.CreateRecordObject(objectname);
            if (RecordBaseObject != null)
            {
                // Assign the shortcut to the fields collection.
                _fields =
                    (Fields)
                        RecordBaseObject.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null,
                            RecordBaseObject, null);
            }
            return RecordBaseObject;
        }
        protected ISDOFile CreateFileBaseObject(string objectname)
        {
            FileBaseObject = SDO.CreateFileObject(objectname);
            if (FileBaseObject != null)
            {
                // Assign the shortcut to the fields collection.
                _fields =
                    (Fields)
                        FileBaseObject.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null,
                            FileBaseObject, null);
            }

            return FileBaseObject;
        }
        protected static bool OpenResources(out SDOFileResourceManager rm, string[] fileResources)
        {
            // The out value is always null and the resource names are never used; callers always
            // get true.
            rm = null;
            //NOTE: File resources are currently ignored in the SDO Interface
            //   It's assumed that the resource locking mechanism is no longer required/available in 2010.
            return true;
        }

        protected static bool ReleaseResources(SDOFileResourceManager rm)
        {
            // NOTE: File resources are currently ignored in the SDO Interface
            //   It's assumed that the resource locking mechanism is no longer required/available in 2010.
            return true;
        }
        /// <summary>
        /// Release the object. This is the C# replacement for the VBScript UnLoadObject command.
        /// </summary>
        private void SDORelease()
        {
            // Decrement the COM reference count for each object.
            // Until it reaches zero (i.e. 0).
            try
            {
                if (RecordBaseObject != null)
                {
                    // Loops until the count reaches zero so that every reference held by the
                    // runtime wrapper is freed; after this the object cannot be used through any
                    // wrapper.
                    while (Marshal.IsComObject(RecordBaseObject) && Marshal.ReleaseComObject(RecordBaseObject) != 0)
                    {
                    }
                    RecordBaseObject = null;
                }
                if (FileBaseObject != null)
                {
                    while (Marshal.IsComObject(FileBaseObject) && Marshal.ReleaseComObject(FileBaseObject) != 0)
                    {
                    }
                    FileBaseObject = null;
                }
            }
            catch (Exception e)
            {
                ApplicationConfig.ProcessException(this, e);
            }
        }
        protected object GetField(string sFieldName)
        {
            try
            {
                // With no fields collection, the read falls through and returns 0.
                if (_fields != null)
                    return _fields.Item(sFieldName).Value;
            }
            catch (COMException e)
            {
                // Unexpected-failure errors (E_UNEXPECTED) are ignored.
                if (e.ErrorCode != -2147418113)
                    Status.Warn(StatusArea.SDOInterface, e.Message, 9191, "");
            }
            catch (Exception e)
            {
                Status.Warn(StatusArea.SDOInterface, e.Message, 9192, "");
            }
            // Returns boxed int 0 for any failure, whatever the field's real type.
            return 0;
        }
        protected void SetField(string sFieldName, object value)
        {
            try
            {
                // Keep last field name for error reporting
                SageMigration.LastFieldNameSet = this + " " + sFieldName;

                if (_fields != null)
                    _fields.Item(sFieldName).Value = value;

                // Reads the field back after writing it, so a failed read-back is reported as a
                // warning from GetField.
                if (GetField(sFieldName) != null)
                    GetField(sFieldName).ToString();

            }
            catch (COMException e)
            {
                Status.Warn(StatusArea.SDOInterface, e.Message, 9193, "");
            }
            catch (Exception e)
            {
                Status.Warn(StatusArea.SDOInterface, e.Message, 9194, "");
            }
        }
        /// <summary>
        /// Get a value from an object using reflection.
        /// </summary>
        protected dynamic GetProperty(dynamic sdoobject, string sPropertyName)
        {
            return sdoobject.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.GetProperty, null, sdoobject, null);
        }
        /// <summary>
        /// Set a value in an object using reflection.
        /// </summary>
        protected void SetProperty(dynamic sdoobject, string sPropertyName, object value)
        {
            sdoobject.GetType().InvokeMember(sPropertyName, System.Reflection.BindingFlags.SetProperty, null, sdoobject, new object[] { value });
        }
        /// <summary>
        /// Converts a null date to DateTime.MinValue (which is empty as far as SDO is concerned).
        /// </summary>
        protected DateTime DeNullDate(object date)
        {
            // SDO treats DateTime.MinValue as an empty date, so a null date is mapped to it
            // instead of failing the cast.
            if (date == null)
                return DateTime.MinValue;
            return (DateTime)date;
        }
    }
}
