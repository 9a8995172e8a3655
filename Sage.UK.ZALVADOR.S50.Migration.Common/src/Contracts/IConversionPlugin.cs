/*
 * Conversion plugin contract that ties together a source plugin, a target plugin and page
 * contents, and exposes mappers, a read-only page set, mapper creation, import setup, the import
 * run and a pre-migration scan.
 */
using System.Collections.Generic;
using System.Threading;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    public interface IConversionPlugin : IPlugin
        {
        ISourcePlugin Source { get; set; }
        ITargetPlugin Target { get; set; }
        IPageContentHandler Contents { get; set; }

        IEnumerable<IGenericMapper> Mappers { get; }
        IReadOnlyDictionary<string, object> PageSet { get; }
        IGenericMapper GetNewMapper(MapperType type);
        bool SetupImport(IPageContentHandler pageContent);
        /// <summary>
        /// Import takes an IUpdateProgress and a whole CancellationTokenSource rather than a token,
        /// and reports its outcome as a bool.
        /// </summary>
        bool Import(IUpdateProgress updateProgress, CancellationTokenSource cancelTokenSource);
        void ResetMappers();
        void SetCulture();
        bool PreMigrationScan();
        }
    }
