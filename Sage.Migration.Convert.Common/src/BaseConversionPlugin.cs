/*
 * Builds the shared base for conversion plugins. It ties together a source plugin, a target plugin
 * and a page content handler, and runs a pre-migration check across the source and the target.
 * Mappers, import setup, the import itself and culture handling are virtual, so derived plugins
 * supply them. Source and Target must be assigned before PreMigrationScan is called.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.Common
{

    public abstract class BaseConversionPlugin : IConversionPlugin
    {
        public ISourcePlugin Source { get; set; }
        public ITargetPlugin Target { get; set; }
        public IPageContentHandler Contents { get; set; }

        public virtual IEnumerable<IGenericMapper> Mappers
        {
            get { throw new NotImplementedException(); }
        }

        public virtual IReadOnlyDictionary<string, object> PageSet { get; set; }

        public virtual IGenericMapper GetNewMapper(MapperType type)
        {
            throw new NotImplementedException();
        }

        public virtual bool SetupImport(IPageContentHandler pageContent)
        {
            throw new NotImplementedException();
        }

        public virtual bool Import(IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource)
        {
            throw new NotImplementedException();
        }

        public virtual void ResetMappers()
        {
            throw new NotImplementedException();
        }

        public virtual IPluginProperties Properties
        {
            // Each read builds a new PluginProperties from four empty strings.
            get { return new PluginProperties("", "", "", ""); }
        }

        /// <summary>
        /// The source scan runs first, and a false result stops the check before the target is
        /// scanned. The target returns a collection of issues, and an empty collection means the
        /// check passes.
        /// </summary>
        public bool PreMigrationScan()
        {
            if (!Source.AsExportPlugin().PreMigrationScan())
            {
                return false;
            }

            IValidationIssues issues = Target.AsImportPlugin().PreMigrationScan();
            if (issues.Count() <= 0)
            {
                return true;
            }

            // Issues are sent to the status whatever ShowIssues returns, but only a Continue
            // result lets the migration go ahead.
            ValidationIssueReturnValue result = issues.ShowIssues();
            issues.SendIssuesToStatus();

            return result == ValidationIssueReturnValue.Continue;
        }

        public virtual void SetCulture()
        {
            throw new NotImplementedException();
        }
    }
}
