/*
 * Tells whether an existing file is held open elsewhere by trying to open it exclusively. Any
 * failure to open counts as "open", and a missing file counts as not open.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.IO;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class FileAlreadyOpen : IFileAlreadyOpen
    {
        public bool IsFileOpen(string fileName)
        {
            // A file that does not exist returns false without any open attempt.
            return File.Exists(fileName) && ReadFromFile(fileName);
        }

        private bool ReadFromFile(string fileName)
        {
            Stream stream = null;
            try
            {
                // FileShare.None fails if any other handle exists. Other failures, such as access
                // denied, also land in the catch and are reported as open.
                stream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.None);                                   
                stream.Close();
                return false;
            }
            catch (Exception)
            {
                return true;
            }
            finally
            {
                if (stream != null)
                    stream.Dispose();
            }            
        }
    }
}
