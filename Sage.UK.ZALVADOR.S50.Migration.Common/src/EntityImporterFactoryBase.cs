/*
 * Hands out importers of two kinds, keeping one live instance of each and reusing it while the
 * same type is requested. Requesting another type disposes the current instance before creating
 * the new one. Dispose releases both importers, then ends and disposes any target spreadsheet
 * writer.
 */
using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class EntityImporterFactoryBase : IDisposable
    {
        private IImporter _activeImporter;
        private IImporter2 _activeImporter2;
        private bool _disposed;
        protected IOpenXmlWriter TargetSpreadSheet { get; set; }

        /// <summary>
        /// Asking for A, A, then B creates one A, returns it twice, then disposes it and creates a
        /// B.
        /// </summary>
        protected IImporter GetImporter<T>() where T : IImporter, new()
        {
            if (_activeImporter is T)
                return _activeImporter;

            ActiveImporterDispose();

            _activeImporter = new T();

            return _activeImporter;
        }

        protected IImporter2 GetImporter2<T>() where T : IImporter2, new()
        {
            if (_activeImporter2 is T)
                return _activeImporter2;

            ActiveImporterDispose2();

            _activeImporter2 = new T();

            return _activeImporter2;
        }

        private void ActiveImporterDispose()
        {
            if (_activeImporter is IDisposable)
                ((IDisposable)_activeImporter).Dispose();
            _activeImporter = null;
        }

        private void ActiveImporterDispose2()
        {
            if (_activeImporter2 is IDisposable)
                ((IDisposable)_activeImporter2).Dispose();
            _activeImporter2 = null;
        }

        private void FlushSpreadsheetFile()
        {
            if (TargetSpreadSheet == null)
                return;
            // The workbook is ended before the writer is disposed. TargetSpreadSheet must also
            // implement IDisposable, or the cast throws.
            TargetSpreadSheet.EndWorkBook();
            ((IDisposable)TargetSpreadSheet).Dispose();
        }

        public virtual void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // The flag stops a second Dispose from ending the workbook or disposing the importers
            // again.
            if (_disposed) return;
            if (disposing)
            {
                ActiveImporterDispose();
                ActiveImporterDispose2();
                FlushSpreadsheetFile();
            }
            _disposed = true;
        }
    }
}
