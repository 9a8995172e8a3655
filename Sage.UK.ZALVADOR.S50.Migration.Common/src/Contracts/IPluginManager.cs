using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{

    /// <summary>
    /// Raised with the manager as source when the attached or available plugins change.
    /// </summary>
    public delegate void OnPluginsChanged(object source);
    /// <summary>
    /// Coordinates which source, target and converter plugins are active for one migration run.
    /// </summary>
    public interface IPluginManager
    {
        event OnPluginsChanged PluginsChanged;
        /// <summary>
        /// Reference to the Source Plugin
        /// </summary>
        ISourcePlugin Source { get; }

        /// <summary>
        /// Reference to the Target Plugin
        /// </summary>
        ITargetPlugin Target { get; }

        /// <summary>
        /// Reference to Conversion Plugin (Source -> Target)
        /// </summary>
        IConversionPlugin Converter { get; set; }

        /// <summary>
        /// Load the Source Plugin and Target Plugin based on the Id Provided
        /// </summary>
        /// <param name="sourceNameId">Package Id of the Source to Attach</param>
        /// <param name="targetNameId">Package Id of the Target to Attach</param>
        void Attach(string sourceNameId, string targetNameId);

        /// <summary>
        /// Disconnect active Source Plugin and active Target Plugin
        /// </summary>
        void Detach();

        /// <summary>
        /// Determine if there is a conversion available from X -> Y
        /// </summary>
        /// <param name="sourceNameId">Source</param>
        /// <param name="targetNameId">Target</param>
        /// <returns>True if Converter Exists</returns>
        bool ConverterExists(string sourceNameId, string targetNameId);

        /// <summary>
        /// Find all Plugins current loaded that match the Interface
        /// </summary>
        /// <returns>A list of Plugins which match the Interface</returns>
        IEnumerable<T> AvailablePlugins<T>() where T : IPlugin;

        /// <summary>
        /// GetMapper returns a mapper the manager keeps, whereas GetNewMapper is meant to create a
        /// fresh instance of the given type.
        /// </summary>
        IGenericMapper GetMapper(MapperType type);

        /// <summary>
        /// Every mapper the manager currently holds, one per MapperType as obtained through
        /// GetMapper.
        /// </summary>
        IEnumerable<IGenericMapper> Mappers { get; }

        IGenericMapper GetNewMapper(MapperType type);
    }
}
