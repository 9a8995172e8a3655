/*
 * Plugin contract exposing its IPluginProperties through one read-only property.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IPlugin
        {
        IPluginProperties Properties { get; }
        }
    }
