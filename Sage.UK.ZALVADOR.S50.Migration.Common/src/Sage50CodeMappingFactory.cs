/*
 * Builds code mappers for customers, suppliers, tax codes, currencies, products and bank accounts.
 * Each mapper wraps a reference code generator set up with a maximum length and a string of
 * invalid characters. Customers and suppliers use the trader generator, and the other record types
 * use the default generator. Every call returns a new mapper. The one link between mappers is the
 * customer mapper passed to the supplier overload.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class Sage50CodeMappingFactory : ICodeMappingFactory
    {
        #region Constants

            private const int DefaultMaxLength = 8;
            private const int ProductMaxLength = 30;
            private const string DefaultInvalidCharacters = "/\\`¬£^*=+{}[];:@~,<>?\"|-'_";
            /// <summary>
            /// This set is the default set without the hyphen, so product codes may contain '-' and
            /// run to 30 characters, against 8 elsewhere.
            /// </summary>
            private const string ProductInvalidCharacters = "/\\`¬£^*=+{}[];:@~,<>?\"|'_";

        #endregion
        
        #region ICodeMappingFactory Members

        public ICodeMapper GetCustomerMapper()
        {
            return new CodeMapper(new Sage50TraderReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters));
        }

        public ICodeMapper GetSupplierMapper()
        {
            return new CodeMapper(new Sage50TraderReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters));
        }

        public ICodeMapper GetSupplierMapper(ICodeMapper customerCodeMapper)
        {
            // Unlike the parameterless overload, this one gives the supplier generator the
            // customer mapper.
            return new CodeMapper(new Sage50TraderReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters, customerCodeMapper));
        }

        public ICodeMapper GetTaxCodeMapper()
        {
            return new CodeMapper(new DefaultReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters));
        }

        public ICodeMapper GetCurrencyMapper()
        {
            return new CodeMapper(new DefaultReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters));
        }

        public ICodeMapper GetProductMapper()
        {
            return new CodeMapper(new DefaultReferenceCodeGenerator(ProductMaxLength, ProductInvalidCharacters));
        }

        public ICodeMapper GetBankAccountMapper()
        {
            return new CodeMapper(new DefaultReferenceCodeGenerator(DefaultMaxLength, DefaultInvalidCharacters));
        }

        #endregion
    }
}
