/*
 * Deletes, before an import, each file that OutputFileNames lists for the migration's company name
 * and output folder, skipping files that do not exist and ignoring any error so the remaining
 * files are still tried.
 */
using System.IO;

using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    public class DeleteExistingFiles
    {
        /// <summary>
        /// 删除方法
        /// </summary>
        public void Delete(string outputPath)
        {
            var fileNames = new OutputFileNames(SageMigration.CompanyName, outputPath);

            foreach (var fileName in fileNames.FilesToDeleteBeforeImporting())
            {
                this.DeleteExistingFile(outputPath, fileName);
            }
        }

        /// <summary>
        /// 删除单个文件
        /// </summary>
        private void DeleteExistingFile(string outputPath, string fileName)
        {
            try
            {
                // A name containing a colon or backslash is taken as a full path; otherwise it is
                // joined to outputPath, so "a.xml" becomes outputPath\a.xml.
                var fileFullPath = fileName.Contains(":") || fileName.Contains("\\") ? fileName : Path.Combine(outputPath, fileName);

                if (File.Exists(fileFullPath))
                {
                    File.Delete(fileFullPath);
                }
            }
            catch (System.Exception)
            {
                //Ignore errors - perhaps we don't have read or write permission?
            }
        }
    }
}
