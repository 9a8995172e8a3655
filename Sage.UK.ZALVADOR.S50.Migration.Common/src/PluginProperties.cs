using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	/// <summary>
	/// Holds fixed identity values for a plugin. They are set once in the constructor and are
	/// read-only from outside.
	/// </summary>
	public class PluginProperties : IPluginProperties
	{
		public string AssemblyBuildNumber { get; private set; }

		public string PluginIdentifier { get; private set; }

		public string PluginName { get; private set; }

		public string PluginShortName { get; private set; }

		/// <summary>
		/// Constructor which sets the plugins application constants
		/// </summary>
		/// <param name="assemblyBuildNumber"></param>
		/// <param name="pluginIdentifier"></param>
		/// <param name="pluginName"></param>
		/// <param name="pluginShortName"></param>
		public PluginProperties(string assemblyBuildNumber, string pluginIdentifier, string pluginName, string pluginShortName)
		{
			AssemblyBuildNumber = assemblyBuildNumber; 
			PluginIdentifier = pluginIdentifier;
			PluginName = pluginName;
			PluginShortName = pluginShortName;
		}

		/// <summary>
		/// Constructor for a plugin without a build number: short name, identifier and name
		/// </summary>
		public PluginProperties(string pluginShortName, string pluginIdentifier, string pluginName)
			: this(string.Empty, pluginIdentifier, pluginName, pluginShortName)
		{
		}
	}	
}
