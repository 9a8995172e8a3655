/*
 * Stands in for IMigrationReport where no report is wanted: it reports no content, and
 * CreateReport does nothing.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class NullMigrationReport : IMigrationReport
    {
        public bool HasContent
        {
            get { return false; }
        }

        public void CreateReport(string dataSource, IPluginReportSummary pluginReportInfo)
        {
        }
    }
}
