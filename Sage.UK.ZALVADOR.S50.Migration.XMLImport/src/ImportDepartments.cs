/*
 * Imports departments by storing each one in the record one past its source Id. The stored name
 * comes from the source, and the department reference is the record number padded to eight
 * characters. Resources are opened in the constructor and released in Dispose. Failures are
 * reported as warnings, but Import still returns false for them.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportDepartments : ImporterBase, IImporter2
    {
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                S50Department.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public ImportDepartments()
        {
            S50Department.OpenResources();
        }

        /// <summary>
        /// Reads the existing record first so its other fields survive the write. For example,
        /// number 5 gets the DeptRef "00000005".
        /// </summary>
        private void AddDepartment(short number, string name)
        {
            var s50Department = new S50Department();
            s50Department.Read(number);

            s50Department.Name = name;
            s50Department.DeptRef = number.ToStr().PadLeft(8, '0');

            s50Department.Write(number);
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {
                using (var department = source as S50Department)
                {
                    if (department == null)
                    {
                        return LogError("Deserialization");
                    }

                    // Source Ids are shifted up by one, so Id 0 goes to record 1.
                    AddDepartment((short)(department.Id + 1), department.Name);
                }

                return true;
            }
            catch (Exception ex)
            {
                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Reports through Debug and WarnOfError rather than Error, and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Debug(message, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(5800), currentRef));
            Status.WarnOfError(StatusArea.Departments, string.Format(Status.GetMessageString(5800), message), ex, 5800, currentRef);
            return false;
        }
    }
}
