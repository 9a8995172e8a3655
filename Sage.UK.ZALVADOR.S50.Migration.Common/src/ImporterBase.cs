/*
 * Gives importers a shared XmlReader field and disposes it when disposing is true, before passing
 * disposal to the BMigration base.
 */
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Class to handle generic functions of any ZALVADOR importer.
	/// </summary>
    public class ImporterBase : BMigration
    {

        protected XmlReader _reader;

        private bool _disposed;

        protected override void Dispose(bool disposing)
        {

            if (!_disposed)
            {
                if (disposing)
                {
                    if (_reader != null)
                    {
                        _reader.Dispose();
                    }
                }
            }
            // The flag is set even when disposing is false, so a later Dispose(true) skips the
            // reader.
            _disposed = true;
            base.Dispose(disposing);
        }

    }
}
