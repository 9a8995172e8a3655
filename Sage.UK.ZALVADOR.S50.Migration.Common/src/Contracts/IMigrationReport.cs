namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>Interface to describe a migration report</summary>
    public interface IMigrationReport
        {
        /// <summary>Instructs a report to create the report</summary>
        /// <param name="dataSource">Data source - Named source, either a file or a database</param>
        /// <param name="pluginReport">Summary information</param>
        void CreateReport(string dataSource, IPluginReportSummary pluginReport);
        /// <summary>Does the report have any content to report on</summary>
        bool HasContent { get; }
        }

    }
