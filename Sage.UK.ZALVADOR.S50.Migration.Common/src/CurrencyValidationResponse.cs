/*
 * Carries a currency check's overall result and the invalid codes found; the list starts empty
 * rather than null.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System.Collections.Generic;

	public class CurrencyValidationResponse
	{
		public bool AllCurrenciesValid { get; set; }

		public List<string> InvalidCurrencies { get; set; }

		public CurrencyValidationResponse()
		{
			this.InvalidCurrencies = new List<string>();
		}
	}
}
