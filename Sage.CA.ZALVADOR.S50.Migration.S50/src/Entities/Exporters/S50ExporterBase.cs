using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    /// <summary>
    /// Base class for an exporter object
    /// </summary>
    public abstract class S50ExporterBase : ExporterBase, IExport
    {
        /// <summary>
        /// Gets the name of the section in exported file
        /// </summary>
        public abstract string SectionName { get; }

        /// <summary>
        /// Gets the status bar that is dedicated to this instance of export.
        /// </summary>
        public abstract StatusArea StatusArea { get; }

        /// <summary>
        /// Implements the entities export logic
        /// </summary>
        /// <returns>The number of entities exported.</returns>
        protected abstract int ExportEntities();

        /// <summary>
        /// Initializes a new instance of the <see cref="S50ExporterBase"/> class.
        /// </summary>
        /// <param name="writer">Export writer object.</param>
        /// <param name="docMapping">Mapping Document containing the data conversion rules.</param>
        public S50ExporterBase(IExportWriter writer, XmlDocument docMapping)
        {
            _writer = writer;
            _docMapping = docMapping;
        }

        /// <summary>
        /// Performs the tasks required to export data from S50 into Sage Business Cloud
        /// </summary>
        /// <returns>The number of records exported.</returns>
        public int Export()
        {
            // Prepare runs outside the try block, so if it throws, no section is opened, no error
            // is logged and WrapUp is not called.
            Prepare();

            try
            {
                // Once BeginSection has run, the finally block always closes the section, even
                // when exporting the entities throws.
                _writer.BeginSection(SectionName);

                return ExportEntities();
            }
            catch (Exception ex)
            {
                // Any failure is logged against this exporter's status area with message 1300 and
                // then rethrown, so the caller still sees the exception.
                Status.Error(StatusArea,
                String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(MessageBrief.ExportException), this),
                ex, MessageBrief.ExportException,
                String.Empty);

                throw;
            }
            finally
            {
                // EndSection and Flush also run when an exception was thrown, so a partly written
                // section is still closed in the output.
                if (_writer != null)
                {
                    _writer.EndSection(SectionName);
                    _writer.Flush();
                }

                // WrapUp runs after the section is closed, on both success and failure.
                WrapUp();
            }
        }

        /// <summary>
        /// Gets and map entities from its source to Sage Business Cloud
        /// </summary>
        /// <typeparam name="T">Data entity</typeparam>
        /// <typeparam name="X">XML entity</typeparam>
        /// <param name="query">Query object to use to query S50.</param>
        /// <returns>The number of records retrieved.</returns>
        protected int GetEntitiesAndMap<T, X>(Query query = null)
            where T : class, IRecord, new()
            where X : S50XMLBase, new()
        {
            IEnumerable<T> list = null;
            // A source with no data returns 0 without mapping, so no records are written for it;
            // the section itself is still opened and closed by Export.
            if (GetEntities(ref list, query) == PreScan.SourceContainsNoData)
            {
                return 0;
            }

            return MapEntitiesToXml<T, X>(ref list);
        }

        /// <summary>
        /// Gets the entities from its source to Sage Business Cloud
        /// </summary>
        /// <typeparam name="T">Data entity</typeparam>
        /// <param name="list">List of entities</param>
        /// <param name="query">Query object to use to query S50.</param>
        /// <returns>Whether or not the source has any data</returns>
        protected PreScan GetEntities<T>(ref IEnumerable<T> list, Query query = null)
            where T : class, IRecord, new()
        {
            return RecordsScanner.Instance.GetEntities(ref list, query);
        }

        /// <summary>
        /// Maps each entity in the list to its XML equivalent
        /// </summary>
        /// <typeparam name="T">Data entity</typeparam>
        /// <typeparam name="X">XML entity</typeparam>
        /// <param name="list">List of entities</param>
        /// <returns>The number of records mapped.</returns>
        protected int MapEntitiesToXml<T, X>(ref IEnumerable<T> list)
            where T : class, IRecord, new()
            where X : S50XMLBase, new()
        {
            int cnt = 0;
            // Each entity is mapped and written straight to the writer one at a time; an exception
            // partway leaves the earlier records already written.
            foreach (var item in list)
            {
                X xml = new X();

                xml.MapRecord(item);

                xml.ToXml(_writer.Writer);

                // The count includes only records that were both mapped and written without
                // throwing.
                cnt++;
            }

            return cnt;
        }
    }
}
