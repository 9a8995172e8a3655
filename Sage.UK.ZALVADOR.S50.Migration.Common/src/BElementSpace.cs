/*
 * Computes how many bytes a table of fixed-size records takes up. It multiplies a subclass's
 * per-record size by a count read from the table object opened at the data path.
 */
using System;
using System.Globalization;
using System.IO.MemoryMappedFiles;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public abstract class BElementSpace
    {
        readonly string _dataPath;
        readonly dynamic _tasTable;
        protected abstract long RecordSize { get; }

        protected BElementSpace(string dataPath, dynamic tasTable)
        {
            _dataPath = dataPath;
            _tasTable = tasTable;
        }

        protected BElementSpace(string dataPath)
        {
            _dataPath = dataPath;
        }

        /// <summary>
        /// Opens the table, reads Count, then closes it in finally even on failure. A failure is
        /// logged as a company warning naming this object and the message, then rethrown.
        /// </summary>
        protected virtual int RecordCount
        {
            get
            {
                try
                {
                    _tasTable.Open(_dataPath);
                    return _tasTable.Count;
                }
                catch (Exception ex)
                {
                    Status.Warn(StatusArea.Company, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1998), this, ex.Message), 1999);
                    throw;
                }
                finally
                {
                    if (_tasTable != null)
                    {
                        _tasTable.Close();
                    }
                }
            }
        }

        /// <summary>
        /// For example, a 128-byte record and 10 records give 1280.
        /// </summary>
        public long Size()
        {
            return RecordSize * RecordCount;
        }
    }
}
