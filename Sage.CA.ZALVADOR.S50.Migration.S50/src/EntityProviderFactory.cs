using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Ninject;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// This class is a factory for creating <see cref="IEntityProvider"/> objects.
    /// </summary>
    internal class EntityProviderFactory
    {
        /// <summary>
        /// This value is read when a provider is created, so set it before calling GetProvider.
        /// Providers created earlier keep their lists as they were.
        /// </summary>
        public static bool ActiveAccounts = false;
        //Company Settings
        public static ICompanySettingsProvider GetCompanySettingsProvider(string databasePath)
        {
            // databasePath is not used. The provider scans the company when the container
            // constructs it.
            return IoC.Kernel.Get<CompanySettingProvider>();
        }

        /// <summary>
        /// Gets the company settings metadata provider.
        /// </summary>
        /// <param name="databasePath">The database path.</param>
        /// <returns></returns>
        /// <remarks>
        /// This function may still return null if the original database doesnt have the metadata
        /// </remarks>
        public static ICompanyMetadataProvider GetCompanySettingsMetadataProvider(string databasePath)
        {
            // This always returns null, so callers must handle a missing metadata provider.
            return null;
        }

        /// <summary>
        /// Gets the company information provider.
        /// </summary>
        /// <param name="databasePath">The database path.</param>
        /// <returns></returns>
        public static IEntityProvider GetCompanyInformationProvider(string databasePath)
        {
            // This always returns null.
            return null;
        }

        public static IEntityProvider GetProvider(MapperType type)
        {
            switch (type)
            {
                case MapperType.TaxRatesForCanada: return new TaxProfileProvider();
                case MapperType.DefaultAccounts: return new DefaultAccountProvider(ActiveAccounts);
                case MapperType.ControlAccounts: return new ControlAccountProvider(ActiveAccounts);
                case MapperType.NominalCodes: return new NominalAccountProvider(ActiveAccounts);

            }
            // Any other mapper type throws ArgumentException with "type" as its message.
            throw new System.ArgumentException("type");
        }

    }
}
