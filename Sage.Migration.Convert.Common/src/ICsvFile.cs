using System;
using Sage.UK.ZALVADOR.S50.Migration.Common; // ITargetEntity

namespace Sage.Migration.Convert.Common
{
    /// <summary>This interface defines a simple class to handle the creation of a CSV
    /// file</summary>
    public interface ICsvFile : ITargetFileRenderer
    {
        /// <summary>This method creates a CSV header row based on the passed
        /// entity</summary>
        /// <param name="entity">The entity with the properties used to create the
        /// header row
        /// </param>
        void WriteHeaderRow(ITargetCsvEntity entity);

        /// <summary>This method creates a CSV header row based on the passed
        /// entity</summary>
        /// <param name="entity">The entity with the properties used to create the
        /// header row
        /// </param>
        void WriteHeaderRow(ITargetEntity entity);

        /// <summary>This method creates a CSV header row based on the passed
        /// string</summary>
        /// <param name="headings">The string to use as the header row</param>
        void WriteHeaderRow(string headings);

        /// <summary>
        /// This method writes a CSV line based on the passed entity
        /// </summary>
        /// <param name="entity">The entity with the values used to create the
        /// row</param>
        void WriteRow(ITargetCsvEntity entity);

        /// <summary>
        /// This method writes a CSV line based on the passed entity
        /// </summary>
        /// <param name="entity">The entity with the values used to create the
        /// row</param>
        void WriteRow(ITargetEntity entity);

        /// <summary>
        /// This method writes the passed string as a CSV line
        /// </summary>
        /// <param name="row">the string to write</param>
        void WriteRow(string row);

        /// <summary>
        /// This method deletes the output file - required when validating but not
        /// converting.
        /// </summary>
        bool DeleteFile();

        /// <summary>
        /// Set this flag to true to note that the file is ready for content.
        /// File is not created until this flag is set, or Delete is called.
        /// </summary>
        bool ReadyForContent { get; set; }

        /// <summary>
        /// Dispose is declared here without the interface deriving from IDisposable, so a using
        /// block over an ICsvFile variable will not compile. Callers must call Dispose explicitly,
        /// typically in a finally block, to release the file. Until ReadyForContent is set or
        /// DeleteFile is called, no file exists, so Dispose may have nothing to close. Writes made
        /// before that point depend on the implementation.
        /// </summary>
        void Dispose();
    }
}
