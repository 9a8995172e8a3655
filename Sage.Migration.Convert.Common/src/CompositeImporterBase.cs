/*
 * Fans one source entity out to a list of child importers, so a single record can feed several
 * outputs. Rollback and Dispose act on every child in the same way. The results of the child calls
 * are ignored, so Import and Rollback return true whatever the children report. CreateCsvFile lets
 * subclasses build CSV renderers in the migration output folder.
 */
using System;
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public class CompositeImporterBase : ICompositeImporter
    {
        private bool _disposed;
        /// <summary>
        /// Children run in the order they were added. The list starts empty, so Import on a
        /// composite with no children does nothing and returns true.
        /// </summary>
        private List<IImporter2> Importers { get; set; }
        public bool IsConfigured { get; set; }

        public CompositeImporterBase()
        {
            Importers = new List<IImporter2>();
        }

        public void AddImporter(IImporter2 importer)
        {
            Importers.Add(importer);
        }

        public bool Import(ISourceEntity source)
        {
            foreach (IImporter2 importer in Importers)
            {
                importer.Import(source);
                //true or false doesn't matter, continue with other imports in the composite.
            }

            return true;
        }

        public bool Rollback()
        {
            foreach (IImporter2 importer in Importers)
            {
                importer.Rollback(); //true or false doesn't matter, continue with other imports in the composite.
            }

            return true;
        }

        /// <summary>
        /// The base does no logging and returns false; derived classes override it to report
        /// errors.
        /// </summary>
        public virtual bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            return false;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The _disposed flag stops the children from being disposed twice. Every added importer
        /// must implement IDisposable, or the cast throws InvalidCastException.
        /// </summary>
        protected void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    foreach (IImporter2 importer in Importers)
                    {
                        ((IDisposable)importer).Dispose();
                    }
                }
            }
            _disposed = true;
        }

        protected ITargetFileRenderer CreateCsvFile(string filename, StatusArea reportingStatusArea, bool appendDateTimeStamp = false,
            bool allowUpdateOfAnExistingFile = false, bool deleteEmptyFile = false)
        {
            // The timestamp, append and delete-empty flags are all false unless the caller sets
            // them.
            return new CsvFile(SageMigration.OutputFolder, filename, reportingStatusArea,
                appendDateTimeStamp, allowUpdateOfAnExistingFile, deleteEmptyFile);
        }

    }
}
