using System;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ExpBase: XmlSerializerBase
    {

        /// <summary>
        /// Get the value of a public instance field from an object (Microsoft Best Practice)
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="sFieldName"></param>
        /// <returns></returns>
        protected object GetField(object obj, string sFieldName)
        {
            // The object is read through its COM-style Fields collection rather than a .NET field,
            // so a missing field name fails at run time, not at compile time.
            dynamic target = obj;
            return target.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null, target, null).Item(sFieldName).Value;
        }

        /// <summary>
        /// Set the value of a public instance field of an object (Microsoft Best Practice)
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="sFieldName"></param>
        /// <param name="value"></param>
        protected void SetField(object obj, string sFieldName, object value)
        {
            dynamic target = obj;
            // Setting Value on the Fields item writes straight to the source object; the caller
            // decides when that change is saved.
            target.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null, target, null).Item(sFieldName).Value = value;
        }

        /// <summary>
        /// Convert date from API - a null date returns the min date time for the migration platform
        /// </summary>
        /// <param name="date"></param>
        /// <returns></returns>
        protected DateTime DeNullDate(object date)
        {
            dynamic value = date;
            // A null date comes back as DateTime.MinValue, so callers must treat MinValue as "no
            // date" rather than a real one.
            if (value == null) return DateTime.MinValue;
            return (DateTime)value;
        }
    }

    /// <summary>
    /// Enhanced with entity locator interface.
    /// </summary>
    public class ExporterBase : BMigration
    {

        #region Member Variables
        protected IExportWriter _writer;
        protected IEntityLocator _entityLocator;

        protected XmlDocument _docMapping;

        protected int EntitiesAvailable;
        protected int EntitiesExported;



        #endregion Member Variables

        private bool _disposed ;
        protected override void Dispose(bool disposing)
        {

            if (!_disposed)
            {
            }
            _disposed = true;
            base.Dispose(disposing);
        }

        /// <summary>
        /// Use before doing any work, so that no null argument gets as far as the writer or
        /// locator.
        /// </summary>
        protected void CheckForNullParameters(params object[] parameters)
        {
            foreach (var param in parameters)
            {
                // The first null ends the loop and throws; the exception names "parameters" rather
                // than which argument was null.
                if (param == null)
                    throw new ArgumentNullException("parameters");

            }

        }

        /// <summary>
        /// Returns the count of exported entities kept here.
        /// </summary>
        public int Export()
        {
            return EntitiesExported;
        }
    }
}
