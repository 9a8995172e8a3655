using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders
{
    /// <summary>
    /// This class define the function that are used for generating different provider class.
    /// </summary>
    internal class EntityProviderFactory
    {
        // initialize the account entity provider and tax provider.
        public static IEntityProvider GetProvider(MapperType type)
        {
            // Each call creates a new provider instance.
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return new Sage1ControlAcctProvider();

                case MapperType.DefaultAccounts:
                    return new Sage1DefaultAcctProvider();

                case MapperType.NominalCodes:
                    return new BelviVanCoaProvider();

                case MapperType.TaxRatesForCanada:
                    return new Sage1TaxProfileProvider();

                default:
                    // Any MapperType not listed here is rejected with an ArgumentException, so a
                    // new mapper type needs its own case.
                    throw new ArgumentException("type");
            }
        }
    }
}
