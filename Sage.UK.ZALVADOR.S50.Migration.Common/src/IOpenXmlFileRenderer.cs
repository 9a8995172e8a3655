/*
 * Extends ITargetFileRenderer with sheet start and end calls and a hidden-row writer.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IOpenXmlFileRenderer : ITargetFileRenderer
        {
        void WriteHiddenRow(ITargetEntity entity);
        void StartSheet(string sheetName);
        void EndSheet();
        }
}
