/*
 * Hands out a new code mapper on every call, each built on the pass-through generator, so every
 * mapper maps a code to its cleaned, upper-cased self.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public class NullCodeMappingFactory : ICodeMappingFactory
	{
		private ICodeMapper GetNullCodeMapper()
		{
			return new CodeMapper(new NullReferenceCodeGenerator());
		}

		public ICodeMapper GetCustomerMapper()
		{
			return GetNullCodeMapper();
		}

		public ICodeMapper GetSupplierMapper()
		{
			return GetNullCodeMapper();
		}

		/// <summary>
		/// The customer mapper passed in is ignored; a fresh, unlinked mapper is returned.
		/// </summary>
		public ICodeMapper GetSupplierMapper(ICodeMapper customerCodeMapper)
		{
			return GetNullCodeMapper();
		}

		public ICodeMapper GetTaxCodeMapper()
		{
			return GetNullCodeMapper();
		}

		public ICodeMapper GetCurrencyMapper()
		{
			return GetNullCodeMapper();
		}

		public ICodeMapper GetProductMapper()
		{
			return GetNullCodeMapper();
		}

		public ICodeMapper GetBankAccountMapper()
		{
			return GetNullCodeMapper();
		}
	}

}
