/*
 * Collects header, hidden and data rows in memory, grouped per sheet by each entity's display
 * name, and writes them through an IOpenXmlWriter only when disposed. Sheets are emitted in the
 * DisplayOrderNumber order of their header entities, each as a hidden API-header row, a friendly
 * header row, the data rows, then data validations. Field-level security exceptions from the
 * writer become per-field warnings instead of stopping the sheet.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport
{
    public class OpenXmlSheetBuffer : IOpenXmlFileRenderer   
    {
        IOpenXmlWriter Writer { get; set; }

        bool Disposed { get; set; }

        Dictionary<string, ITargetEntity> HeaderBuffer { get; set; }

        Dictionary<string, ITargetEntity> HiddenRowBuffer { get; set; }

        Dictionary<string, List<ITargetEntity>> DataRowBuffer { get; set; }

        public bool ReadyForContent { get; set; }

        public OpenXmlSheetBuffer(IOpenXmlWriter writer)
        {
            Writer = writer;
            HeaderBuffer = new Dictionary<string, ITargetEntity>();
            HiddenRowBuffer = new Dictionary<string, ITargetEntity>();
            DataRowBuffer = new Dictionary<string, List<ITargetEntity>>();
        }

        public void WriteHeaderRow(ITargetEntity entity)
        {
            if (entity == null)
            {
                return;
            }

            // One header entity per display name: a later entity with the same name replaces the
            // earlier one.
            HeaderBuffer[entity.DisplayName()] = entity;
        }

        public void WriteHiddenRow(ITargetEntity entity)
        {
            if (entity == null)
            {
                return;
            }

            HiddenRowBuffer[entity.DisplayName()] = entity;
        }

        public void WriteRow(ITargetEntity entity)
        {
            if (entity == null)
            {
                return;
            }

            // The first row for a display name creates its list; later rows append in arrival
            // order, which is the order they are written out.
            if (!DataRowBuffer.ContainsKey(entity.DisplayName()))
            {
                DataRowBuffer.Add(entity.DisplayName(), new List<ITargetEntity>());
            }

            // Make a clone of the migrator entity so that each entry writes to 
            // this buffer from adding its own instance of the Xml entity instead 
            // of sharing an instance that will be overwritten by the last entry written.
            DataRowBuffer[entity.DisplayName()].Add(entity.Clone());
        }

        public bool DeleteFile()
        {
            throw new System.NotImplementedException();
        }

        public void Dispose()
        {
            if (Disposed)
            {
                return;
            }

            // All writing happens here, once; the Disposed flag turns a second Dispose into a
            // no-op so sheets are not written twice.
            WriteBufferDictionariesToXml();

            Disposed = true;
        }

        /// <summary>
        /// Sheet boundaries are decided at dispose time from the buffers, so these calls do
        /// nothing.
        /// </summary>
        public void StartSheet(string sheetName)
        {
        }

        public void EndSheet()
        {
        }

        void WriteBufferDictionariesToXml()
        {
            // Only display names with a header entity produce a sheet; hidden or data rows
            // buffered under a name with no header are never written.
            foreach (var header in HeaderBuffer.Values.OrderBy(e=>e.DisplayOrderNumber()).ToList())
            {
                WriteBufferToSheet(header.DisplayName());
            }
        }

        void WriteBufferToSheet(string displayName)
        {
            if (!HeaderBuffer.ContainsKey(displayName))
            {
                return;
            }

            Writer.StartSheet(HeaderBuffer[displayName].DisplayName());

            if (HiddenRowBuffer.ContainsKey(displayName))
            {
                Writer.WriteHiddenRow(HiddenRowBuffer[displayName].ApiFieldHeaders());
            }

            if (HeaderBuffer.ContainsKey(displayName))
            {
                Writer.WriteHeaderRow(HeaderBuffer[displayName].FriendlyFieldHeaders());
            }

            if (DataRowBuffer.ContainsKey(displayName))
            {
                foreach (var row in DataRowBuffer[displayName])
                {
                    try
                    {
                        Writer.WriteDataRow(row.Fields());
                    }
                    catch (ExcelSecurityExceptions exceptions)
                    {
                        // Each field rejected by the writer becomes a warning naming the sheet,
                        // the row's entity id and the field, and the loop carries on with the next
                        // row.
                        foreach (var exception in exceptions.Exceptions)
                        {
                            Status.WarnOfSecurityException(HeaderBuffer[displayName].DisplayName(), row.EntityId(), exception.FieldName);
                        }                        
                    }                    
                }
            }

            object validations = null;

            if (HeaderBuffer.ContainsKey(displayName))
            {
                validations = HeaderBuffer[displayName].GetDataValidations();
            }

            // Validations come from the header entity as an untyped object; null means the sheet
            // gets none.
            Writer.EndSheet(validations);
        }
    }
}
