/*
 * Assembles a GenericMapper for a MapperType by choosing, per type, metadata, a source and a
 * target entity provider, a mapping strategy, a sorter and two flags, all sharing the conversion
 * plugin given at construction. Data providers come from the export plugin for the source side and
 * the import plugin for the target side. Migration options are the exception: their question and
 * answer providers are built here. Five types are fully supported; any other type gets plugin
 * providers and null metadata, then fails when its strategy is chosen.
 */
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Diagnostics.CodeAnalysis;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    [ExcludeFromCodeCoverage]
    public class MapperBuilder : IMapperBuilder
    {
        /// <summary>
        /// Both names are passed to every metadata object, and TargetName also goes to the
        /// migration option answer provider.
        /// </summary>
        private const string SourceName = "Sage50CA";
        private const string TargetName = "BelviVan";
        private readonly IExportPlugin _sourcePlugin;
        private readonly IImportPlugin _targetPlugin;
        private readonly IConversionPlugin _conversionPlugin;

        public MapperBuilder(IExportPlugin sourcePlugin, IImportPlugin targetPlugin, IConversionPlugin conversionPlugin)
        {
            _sourcePlugin = sourcePlugin;
            _targetPlugin = targetPlugin;
            _conversionPlugin = conversionPlugin;
        }

        public IGenericMapper GetMapper(MapperType type)
        {
            // Arguments are evaluated left to right, so for an unsupported type both plugins are
            // asked for providers before DefaultStrategy throws ArgumentException, and that throw
            // comes before IncludeInReports reads the null metadata. MetaData is built twice per
            // call, once here and once inside IncludeInReports.
            return new GenericMapper(MetaData(type), SourceProvider(type), TargetProvider(type), DefaultStrategy(type), SortingStrategy(type),
                SwitchFlag(type), IncludeInReports(type), IncludeCreateNewItem(type), _conversionPlugin);
        }

        private IEntityProvider SourceProvider(MapperType type)
        {
            // The explicit cases pass the same value the default branch would, so only
            // MigrationOptions behaves differently.
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return _sourcePlugin.GetDataProvider(MapperType.ControlAccounts);
                case MapperType.DefaultAccounts:
                    return _sourcePlugin.GetDataProvider(MapperType.DefaultAccounts);
                case MapperType.NominalCodes:
                    return _sourcePlugin.GetDataProvider(MapperType.NominalCodes);
                case MapperType.MigrationOptions:
                    return new MigrationOptionQuestionProvider(false);
                case MapperType.TaxRatesForCanada:
                    return _sourcePlugin.GetDataProvider(MapperType.TaxRatesForCanada);
                default:
                    return _sourcePlugin.GetDataProvider(type);
            }
        }

        private IEntityProvider TargetProvider(MapperType type)
        {
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return _targetPlugin.GetDataProvider(MapperType.ControlAccounts);
                case MapperType.DefaultAccounts:
                    return _targetPlugin.GetDataProvider(MapperType.DefaultAccounts);
                case MapperType.NominalCodes:
                    return _targetPlugin.GetDataProvider(MapperType.NominalCodes);
                case MapperType.MigrationOptions:
                    return new MigrationOptionAnswerProvider(false, TargetName);
                case MapperType.TaxRatesForCanada:
                    return _targetPlugin.GetDataProvider(MapperType.TaxRatesForCanada);
                default:
                    return _targetPlugin.GetDataProvider(type);
            }
        }

        private IMapperMetadata MetaData(MapperType type)
        {
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return new ControlAccountMapperMetaData(SourceName, TargetName);
                case MapperType.DefaultAccounts:
                    return new DefaultAccountMapperMetaData(SourceName, TargetName);
                case MapperType.NominalCodes:
                    return new NominalAccountMapperMetaData(SourceName, TargetName);
                case MapperType.MigrationOptions:
                    return new MigrationOptionMapperMetadata(SourceName, TargetName);
                case MapperType.TaxRatesForCanada:
                    return new TaxRateMapperMetadata_CA(SourceName, TargetName);
                default:
                    // Returning null here instead of throwing means an unsupported type is
                    // rejected by DefaultStrategy, not by this method.
                    return null;
            }
        }

        private IMappingStrategy DefaultStrategy(MapperType type)
        {
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return new ControlAccountMappingStrategy();
                case MapperType.DefaultAccounts:
                    return new DefaultAccountMappingStrategy();
                case MapperType.NominalCodes:
                    return new NominalAccountMappingStrategy();
                case MapperType.MigrationOptions:
                    return new MigrationOptionsMappingStrategy();
                case MapperType.TaxRatesForCanada:
                    return new TaxProfileMappingStrategy();
                default:
                    throw new ArgumentException("Invalid Mapper Type");
            }
        }

        private ISortingStrategy SortingStrategy(MapperType type)
        {
            // Every type gets a NullSorter, so the type argument is ignored.
            return new NullSorter(); //no need for sorting as yet.
        }

        private bool SwitchFlag(MapperType type)
        {
            // True only for control and default accounts; IncludeCreateNewItem uses the same test,
            // so changing the types in one without the other makes the two flags diverge.
            return type == MapperType.ControlAccounts || type == MapperType.DefaultAccounts;
        }

        private bool IncludeCreateNewItem(MapperType type)
        {
            return type == MapperType.ControlAccounts || type == MapperType.DefaultAccounts;
        }

        private bool IncludeInReports(MapperType type)
        {
            // Builds a fresh metadata object just to read its IncludeInReports value; for a type
            // with null metadata this would throw NullReferenceException.
            return MetaData(type).IncludeInReports;
        }
    }
}
