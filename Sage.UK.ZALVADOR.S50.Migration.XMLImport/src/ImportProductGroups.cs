/*
 * Imports product categories. Each one is written to the record numbered by its Id, and its name
 * is then registered against that Id in Mapping.ProductCategories so that later imports can look
 * categories up by name. The importer holds no resources of its own, so Dispose only marks it
 * disposed. Any exception is logged as error 2500 and makes Import return false.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportProductGroups : ImporterBase, IImporter2
    {
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            var groupName = "";
            try
            {
                using (var objS50ProductCategory = source as S50ProductCategory)
                {
                    if (objS50ProductCategory == null)
                    {
                        return LogError("Deserialization");
                    }

                    groupName = objS50ProductCategory.Name;

                    Status.Update("Importing Product Categories", groupName);
                    objS50ProductCategory.Write(objS50ProductCategory.Id);
                    // Registered only after Write has been called. The Id is cast to short for the
                    // mapping.
                    Mapping.ProductCategories.Add(objS50ProductCategory.Name, (short)objS50ProductCategory.Id);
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
        /// Reports message 2500 in the ProductCategories area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.ProductCategories, string.Format(Status.GetMessageString(2500), message), 2500, currentRef, ex);
            return false;
        }
    }
}
