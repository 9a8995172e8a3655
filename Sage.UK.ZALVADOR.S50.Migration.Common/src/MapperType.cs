/*
 * The kinds of mapper, with implicit values 0 to 12 in declaration order, so ControlAccounts is 0
 * and is what default(MapperType) gives.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public enum MapperType
        {
        ControlAccounts,
        DefaultAccounts,
        CustomerCodes,
        SupplierCodes,
        ProductCodes,
        NominalCodes,
        Departments,
        MigrationOptions,
        TaxRatesForUk,
        TaxRatesForIreland,
        TaxRatesForCanada,
        TrialBalanceValues,
        TargetNominalsFromSource
        }
    }
