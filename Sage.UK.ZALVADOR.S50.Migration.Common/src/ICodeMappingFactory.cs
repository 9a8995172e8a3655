/*
 * Supplies a string code mapper for each kind of entity; one supplier overload takes an existing
 * customer mapper as its argument.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICodeMappingFactory
    {
        ICodeMapper GetCustomerMapper();

        ICodeMapper GetSupplierMapper();

        ICodeMapper GetSupplierMapper(ICodeMapper customerCodeMapper);

        ICodeMapper GetTaxCodeMapper();

        ICodeMapper GetCurrencyMapper();

        ICodeMapper GetProductMapper();

        ICodeMapper GetBankAccountMapper();
    }
}
