/*
 * Base for importers that turn one source entity into one spreadsheet row. The constructor writes
 * the header rows at once, so they come before every data row in the buffer. Import wraps each
 * write in Prepare and WrapUp and turns any exception into a logged error. Subclasses choose the
 * target and converter types and the error number.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Target;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Mapper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Mappers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Mappers;
using Sage.UK.ZALVADOR.S50.Migration.Common.OpenXml.Spreadsheet;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Entities;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public abstract class PELRERAOpenXmlBaseImporter : BMigration, IImporter2
    {
        protected IOpenXmlFileRenderer Buffer { get; set; }

        protected abstract StatusArea EntityStatusArea { get; }

        protected abstract int ErrorNumber { get; }

        public PELRERAOpenXmlBaseImporter(IOpenXmlFileRenderer buffer)
        {
            Buffer = buffer;
            // Calls an abstract method from the constructor, so the subclass override runs before
            // the subclass constructor body.
            WriteHeadersToFile();
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {
                WriteSourcesToFile(source);
            }
            catch (Exception ex)
            {
                // WrapUp in the finally block still runs before this false result returns.
                return LogError(this, "", ex);
            }
            finally
            {
                WrapUp();
            }

            return true;
        }

        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(EntityStatusArea, string.Format(Status.GetMessageString(ErrorNumber), message),
                ErrorNumber, currentRef, ex);
            return false;
        }        

        public bool Rollback()
        {
            return false;
        }

        protected abstract void WriteHeadersToFile();

        protected void WriteHeader<T>()
        {
            // T needs a public parameterless constructor; one blank instance is written as both
            // the header row and the hidden row.
            T pelreraBase = (T)Activator.CreateInstance(typeof(T));
            Buffer.WriteHeaderRow(pelreraBase as ITargetEntity);
            Buffer.WriteHiddenRow(pelreraBase as ITargetEntity);
        }

        protected abstract void WriteSourcesToFile(ISourceEntity source);

        protected void WriteSource<T, C>(ISourceEntity source)
        {
            T SageEntity = (T)Activator.CreateInstance(typeof(T));
            C toRecord = (C)Activator.CreateInstance(typeof(C), new object[] { SageEntity });
            // Convert is found by name through reflection, so C must have a single public method
            // of that name taking the source.
            Object o = typeof(C).GetMethod("Convert").Invoke(toRecord, new object[] { source });

            Buffer.WriteRow(o as ITargetEntity);
        }

        protected abstract String ReportingName { get; }
    }
}
