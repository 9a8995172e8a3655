/*
 * Read-only set of four strings that identify a plugin and the company it is working on.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    public interface IPluginReportSummary
    {
        string SoftwareRef { get; }
        string CompanyName { get; }
        string PluginShortName { get; }
        string PluginName { get; }
    }
}
