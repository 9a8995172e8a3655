using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.EntityProviders;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// A factory for returning the Entity Provider for a specific mapper type
    /// </summary>
    public class EntityProviderFactory
    {
        /// <summary>
        /// Get the company information entity provider
        /// </summary>
        /// <param name="databasePath">path of company database</param>
        /// <returns>null</returns>
        public static IEntityProvider GetCompanyInformationProvider(string databasePath)
        {
            // Always null, whatever the path; callers must handle a missing company information
            // provider.
            return null;
        }

        /// <summary>
        /// Get the control account entity provider 
        /// for the specified mapper type 
        /// </summary>
        /// <param name="type">the mapper type</param>
        /// <param name="locator">an IEntityLocator</param>
        /// <returns>a provider; an ArgumentException is thrown for other types</returns>
        public static IEntityProvider GetProvider(MapperType type, IEntityLocator locator, ITrialBalanceValueList trialBalanceList)
        {
            // Each call builds a new provider with its fixed list. Only TrialBalance uses
            // trialBalanceList, and no case reads locator.
            switch (type)
            {
                case MapperType.ControlAccounts:
                    return new Sage50ControlAccountProvider();

                case MapperType.Departments:
                    return new Sage50NominalDepartmentProvider ();

                case MapperType.NominalCodes:
                    return new Sage50NominalAccountProvider ();

                case MapperType.TaxRatesForUk:
                    return new Sage50TaxCodeProvider();

                case MapperType.TaxRatesForIreland:
                    return new Sage50IrishTaxCodeProvider();

                case MapperType.TrialBalanceValues:
                    return new TrialBalanceProvider(trialBalanceList);
            }

            // Any mapper type not listed above ends here, including NominalRange, which has a
            // provider class but no case.
            throw new ArgumentException("type");
        }
    }
}
