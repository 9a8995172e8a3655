/*
 * Read-only identity strings a plugin exposes: build number, identifier, short name and full name.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IPluginProperties
        {
        string AssemblyBuildNumber { get; }
        string PluginIdentifier { get; }
        string PluginShortName { get; }
        string PluginName { get; }
        }
    }
