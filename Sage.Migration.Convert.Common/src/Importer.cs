/*
 * Converts each source entity with an IConverter and writes the result as one row through a file
 * renderer, counting entities read and entities written. Errors during conversion or writing are
 * logged and returned as false, so the caller can continue. Dispose posts the counts to the status
 * and then disposes the renderer. Rollback deletes the output file.
 */
using System;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class Importer : BMigration, IImporter2
    {
        private readonly ITargetFileRenderer _outputFile;
        private readonly IConverter _converter;
        private readonly StatusArea _statusArea;
        private readonly int _errorNumber;
        private readonly string _entityName;
        private bool _disposed;

        /// <summary>
        /// The read count includes null conversion results, which are not written. Neither count
        /// moves when Convert throws.
        /// </summary>
        private int _entitiesRead { get; set; }
        private int _entitiesImported { get; set; }

        public Importer(ITargetFileRenderer renderer, IConverter converter, StatusArea statusArea, int errorNumber, string entityNamePlural)
        {
            _outputFile = renderer;
            _converter = converter;
            _statusArea = statusArea;
            _errorNumber = errorNumber;
            _entityName = entityNamePlural;
            _entitiesRead = 0;
            _entitiesImported = 0;
        }

        public bool Import(ISourceEntity source)
        {
            return DoImport(source);
        }

        protected virtual bool DoImport(ISourceEntity source)
        {
            // Prepare and WrapUp surround every entity, and WrapUp runs even when an exception
            // occurs.
            Prepare();

            try
            {
                WriteEntity(_outputFile, _converter.Convert(source));
                return true;
            }
            catch (Exception ex)
            {
                return LogError(this, source.MigrationReference, ex);
            }
            finally
            {
                WrapUp();
            }
        }

        public bool Rollback()
        {
            return _outputFile.DeleteFile();
        }

        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(_statusArea, string.Format(Status.GetMessageString(_errorNumber), message),
                _errorNumber, currentRef, ex);
            return false;
        }

        private void WriteEntity(ITargetFileRenderer file, ITargetEntity entity)
        {
            // The header is requested before every row; CsvFile writes it only the first time.
            _entitiesRead++;
            if (entity == null)
            {
                return;
            }

            file.WriteHeaderRow(entity);
            file.WriteRow(entity);
            _entitiesImported++;
        }

        private void AddEntityCountToStatus()
        {
            // "Employees" uses message 9015, which receives both counts; for example, 10 read and
            // 8 written gives 8 and 10. Other entities use message 9014 with the written count
            // only. The message always goes to the JournalImported area.
            string msg = _entityName == "Employees"
                ? string.Format(CultureInfo.InvariantCulture, (Status.GetMessageString(9015)), _entityName, _entitiesImported, _entitiesRead)
                : string.Format(CultureInfo.InvariantCulture, (Status.GetMessageString(9014)), _entityName, _entitiesImported);

            Status.AddMessage(StatusArea.JournalImported, StatusMessageSeverity.Information, msg, "");
        }

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // The counts are posted before the renderer is disposed, and only once,
                    // because of _disposed.
                    AddEntityCountToStatus();
                    _outputFile.Dispose();
                }
            }
            _disposed = true;
            base.Dispose(disposing);
        }
    }
}
