/*
 * Discovers plugin assemblies on disk, instantiates their plugin types by reflection and keeps the
 * one conversion plugin currently attached. Attach finds a source and a target by identifier and
 * picks the converter whose identifier joins them. It wires both onto that converter and raises
 * PluginsChanged; Detach clears it and also raises the event. Source, Target, Mappers and
 * GetNewMapper all read through the attached converter.
 */
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System.IO;
using System.Diagnostics;
using System;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class PluginManager : IPluginManager
    {
        public event OnPluginsChanged PluginsChanged;

        #region Properties

        public ISourcePlugin Source
        {
            get
            {
                return Converter == null ? null : Converter.Source;
            }
        }

        public ITargetPlugin Target
        {
            get
            {
                return Converter == null ? null : Converter.Target;
            }
        }

        /// <summary>
        /// Set by Attach, which leaves it null when no converter matched, and cleared by Detach;
        /// assigning it directly raises no PluginsChanged.
        /// </summary>
        public IConversionPlugin Converter
        {
            get;
            set;
        }
        #endregion

        #region Methods

        public void Attach(string sourceNameId, string targetNameId)
        {
            // A failed lookup leaves Converter null rather than keeping the previously attached
            // one.
            Converter = GetConverter(sourceNameId, targetNameId);

            NotifyPluginsChanged();
        }

        public void Detach()
        {
            Converter = null;

            NotifyPluginsChanged();
        }

        private void NotifyPluginsChanged()
        {
            if (PluginsChanged != null)
            {
                PluginsChanged(this);
            }
        }

        /// <summary>
        /// Returns the first mapper of the requested type, or null if none; like Mappers, it needs
        /// a converter to be attached first.
        /// </summary>
        public IGenericMapper GetMapper(MapperType type)
        {
            return Mappers.FirstOrDefault(mapper => mapper.Type == type);
        }

        public IEnumerable<IGenericMapper> Mappers
        {
            get
            {
                return Converter.Mappers;
            }
        }

        public IGenericMapper GetNewMapper(MapperType type)
        {
            return Converter.GetNewMapper(type);
        }

        /// <summary>
        /// Runs the full lookup, reloading and instantiating every plugin, then discards the
        /// converter it built.
        /// </summary>
        public bool ConverterExists(string sourceNameId, string targetNameId)
        {
            var converter = GetConverter(sourceNameId, targetNameId);

            return converter != null;
        }

        #endregion

        #region Private Methods

        private T GetPlugin<T>(string pluginNameId) where T : IPlugin
        {
            var plugins = AvailablePlugins<T>();
            return (plugins.FirstOrDefault(t => t.Properties.PluginIdentifier == pluginNameId));
        }

        private string pluginPath()
        {
        
            if (Debugger.IsAttached) //Plugins are in the Visual Studio Debug folder
            {
                return Path.GetDirectoryName(Application.ExecutablePath);
            }

            // Otherwise plugins are searched under the Plugins subfolder of the configured
            // migration path.
            return Path.Combine(SageMigration.SphinxPath, "Plugins");
        }

        private IEnumerable<string> GetPlugins()
        {
            var path = pluginPath();

            if (path == null)
                yield break;

            foreach (var s in PluginHostList)
            {
                yield return s;
            }
        }

        /// <summary>
        /// A lazy query: each enumeration rescans the folder, loads each matching assembly and
        /// creates a new instance of every concrete class assignable to T. Callers therefore get
        /// fresh plugin objects each time and pay the reflection cost again. Each such class needs
        /// a public parameterless constructor for CreateInstance.
        /// </summary>
        public IEnumerable<T> AvailablePlugins<T>() where T : IPlugin
        {
            var plugins = from aPath in GetPlugins()
                          let asm = Assembly.LoadFrom(aPath)
                          from aType in asm.GetTypes().Where(asbType => typeof(T).IsAssignableFrom(asbType))
                                        .Where(asbType => (asbType.IsClass && !asbType.IsAbstract))
                                        .Select(asbType => (T)asm.CreateInstance(asbType.FullName))
                          select aType;

            return plugins;
        }

        private IConversionPlugin GetConverter(string sourceNameId, string targetNameId)
        {
            var source = GetPlugin<ISourcePlugin>(sourceNameId);
            var target = GetPlugin<ITargetPlugin>(targetNameId);
            if (source == null || target == null)
                return null;

            // Converters are keyed by both identifiers joined with a colon: source "A" with target
            // "B" looks for a converter whose identifier is "A:B".
            string identifier = string.Format("{0}:{1}", source.Properties.PluginIdentifier, target.Properties.PluginIdentifier);

            var converter = AvailablePlugins<IConversionPlugin>()
                .FirstOrDefault(plugin => plugin.Properties != null && plugin.Properties.PluginIdentifier == identifier);

            if (converter == null)
                return null;

            // The converter is a fresh instance from this scan, so the source and target are
            // attached to it here before it is returned.
            converter.Source = source;
            converter.Target = target;
            return converter;
        }

        private IEnumerable<string> PluginHostList
        {
            get
            {
                var plugins = new List<string>();
                plugins.AddRange(FilesMatching("Sage.*.ZALVADOR.*.Migration.*.dll"));
                plugins.AddRange(FilesMatching("Sage.Migration.*.dll"));
 
                return plugins;
            }
        }

        private IEnumerable<string> FilesMatching(string matchExpression)
        {
            return Directory.EnumerateFiles(this.pluginPath(), matchExpression, SearchOption.AllDirectories).Select(s => Path.GetFullPath(s));
        }

        #endregion
    }
}
