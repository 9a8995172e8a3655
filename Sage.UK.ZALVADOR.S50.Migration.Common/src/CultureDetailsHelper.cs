using System.Collections.Generic;
using System.Globalization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	public static class CultureDetailsHelper
	{
		/// <summary>
		/// Built on first use and then reused for the life of the process.
		/// </summary>
		private static readonly System.Lazy<Dictionary<string, string>> CultureDetails = new System.Lazy<Dictionary<string, string>>(InitializeCultureDetails);

		/// <summary>
		/// Build a dictionary of CountryName and Country ISO2 code e.g. "United States of America = US"
		/// </summary>
		private static Dictionary<string, string> InitializeCultureDetails()
		{
			var dict = new Dictionary<string, string>();
			// Only specific cultures are used, because RegionInfo needs a culture that has a
			// region.
			foreach (var info in CultureInfo.GetCultures(CultureTypes.SpecificCultures))
			{
				var r = new RegionInfo(info.Name);

				// English names, ISO3 codes, ISO2 codes and currency codes all share one
				// dictionary and map to a region name. The first culture that adds a key wins.
				if (!dict.ContainsKey(r.EnglishName))
				{
					dict.Add(r.EnglishName, r.Name);
				}

				if (!dict.ContainsKey(r.ThreeLetterISORegionName))
				{
					dict.Add(r.ThreeLetterISORegionName, r.Name);
				}

				if (!dict.ContainsKey(r.TwoLetterISORegionName))
				{
					dict.Add(r.TwoLetterISORegionName, r.Name);
				}

				if (!dict.ContainsKey(r.ISOCurrencySymbol))
				{
					dict.Add(r.ISOCurrencySymbol, r.Name);
				}
			}
			return dict;
		}

		/// <summary>
		/// Should usually be 3-letter currency code, but function tests seem to pass in country so let's check for both
		/// </summary>
		public static bool IsCurrencyIsoCodeValid(string currencyISOCode)
		{
			// Any key counts as valid, so country names and region codes pass as well as currency
			// codes. The lookup is case-sensitive and does not trim.
			return !string.IsNullOrWhiteSpace(currencyISOCode) 
				&& CultureDetails.Value.ContainsKey(currencyISOCode);
		}

		/// <summary>
		/// Country ISO2 Code e.g. United States of America = US
		/// </summary>
		public static string TwoLetterISORegionName(string countryName)
		{
			// The check uses the untrimmed text but the lookup trims it. Padded input fails the
			// check and returns an empty string.
			return IsCurrencyIsoCodeValid(countryName)
				? new RegionInfo(CultureDetails.Value[countryName.Trim()]).TwoLetterISORegionName
				: string.Empty;
		}

		/// <summary>
		/// Country ISO3 Code e.g. United States of America = USA
		/// </summary>
		public static string ThreeLetterISORegionName(string countryName)
		{
			return IsCurrencyIsoCodeValid(countryName) 
				? new RegionInfo(CultureDetails.Value[countryName.Trim()]).ThreeLetterISORegionName
				: string.Empty;
		}

		/// <summary>
		/// Currency Symbol e.g. United States of America = $
		/// </summary>
		public static string CurrencySymbol(string countryName)
		{
			return IsCurrencyIsoCodeValid(countryName) 
				? new RegionInfo(CultureDetails.Value[countryName.Trim()]).CurrencySymbol 
				: string.Empty;
		}

		/// <summary>
		/// Currency ISO Name e.g. United States of America = USD
		/// </summary>
		public static string ISOCurrencySymbol(string countryName)
		{
			return IsCurrencyIsoCodeValid(countryName) 
				? new RegionInfo(CultureDetails.Value[countryName.Trim()]).ISOCurrencySymbol 
				: string.Empty;
		}


		/// <summary>
		/// Currency English Name e.g. EUR => Euro, USD => US Dollar etc.
		/// </summary>
		public static string CurrencyEnglishName(string countryName)
		{
			return IsCurrencyIsoCodeValid(countryName) 
				? new RegionInfo(CultureDetails.Value[countryName.Trim()]).CurrencyEnglishName 
				: string.Empty;
		}
	}
}
