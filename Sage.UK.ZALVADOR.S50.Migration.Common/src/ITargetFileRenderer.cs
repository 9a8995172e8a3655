/*
 * Renderer contract that writes header and data rows from an ITargetEntity; it declares its own
 * Dispose instead of implementing IDisposable.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface ITargetFileRenderer
        {
        void WriteHeaderRow(ITargetEntity entity);
        void WriteRow(ITargetEntity entity);
        bool DeleteFile();
        bool ReadyForContent { get; set; }
        void Dispose();
        }
    }
