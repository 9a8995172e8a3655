/*
 * Base for composite importers that write one CSV file per kind of entity. Subclasses supply the
 * status area and error number, which are used for file creation, for each child importer and for
 * error logging.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public abstract class ImportCSVBase : CompositeImporterBase
    {
        protected abstract StatusArea EntityStatusArea { get; }

        protected abstract int ErrorNumber { get; }

        protected void AddTheImporter<T,C>(string csvFileName, string entityNamePlural)
        {
            // The two-type form uses Importer as the importer class.
            AddTheImporter<T,C, Importer>(csvFileName, entityNamePlural);
        }

        protected void AddTheImporter<T,C, I>(string csvFileName, string entityNamePlural)
        {
            // When the file is already open, no importer is added and the missing output is
            // reported only by CsvFile's error.
            var file = CreateCsvFile(csvFileName, EntityStatusArea);
            if (!file.ReadyForContent)
            {
                return;
            }

            var entity = Activator.CreateInstance<T>();
            var converter = Activator.CreateInstance(typeof(C), entity);

            file.WriteHeaderRow((ITargetEntity)entity);
            var importer = (I) Activator.CreateInstance(typeof(I), file, (IConverter)converter, EntityStatusArea, ErrorNumber, entityNamePlural);

            AddImporter((IImporter2)importer);
        }

        public override bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            // The message is formatted into the subclass's error text and logged to its status
            // area.
            Status.Error(EntityStatusArea, string.Format(Status.GetMessageString(ErrorNumber), message),
                ErrorNumber, currentRef, ex);
            return false;
        }
    }
}
