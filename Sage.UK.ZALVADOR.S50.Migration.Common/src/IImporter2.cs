using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Interface for Importers
    /// </summary>
    public interface IImporter2
    {
        /// <summary>
        /// Imports one source entity and reports success; Rollback undoes this importer's work.
        /// </summary>
        bool Import(ISourceEntity source);
        /// <summary>
        /// Returns false when rollback could not be completed.
        /// </summary>
        bool Rollback();

        /// <summary>
        /// Log error
        /// </summary>
        /// <param name="message">sprintf compatible format string, can be a string if no parameters supplied</param>
        /// <param name="currentRef">Current reference e.g. Euro Product number (if it has one)</param>
        /// <param name="ex">[Optional] Exception that triggered the error</param>
        /// <returns>Success (true) or Failure (false)</returns>
        bool LogError(object message, string currentRef = "", Exception ex = null);
    }
}
