/*
 * Builds Canadian sales-tax profiles on a provision's business from a source tax authority record
 * and a province. CreateTaxProfile maps the authority's tax type text to a profile type and skips
 * it if a profile of that type is already present. It then takes the number and suffix from the
 * digits of the government tax ID, validates the profile and adds it. A PST type (CA_QST excluded)
 * also makes a recursive call with a cloned authority set to GST HST, adding a GST/HST profile as
 * well. The entity-processing overrides do nothing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;

using Common = Sage.UK.ZALVADOR.S50.Migration.Common;
using S50Data = Sage.CA.ZALVADOR.S50.Migration.S50;
using XMLData = Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using XMLEnums = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
	public class ImportTaxProfile : ImportEntityBase
	{
		private const String EMPTY_TAXNUMBER = "000000000";

		public static void CreateTaxProfile(XMLData.Entities.Provision provision, S50Data.Entities.XmlObjects.TaxAuthority data, String province)
		{
			if (data == null || provision == null || string.IsNullOrWhiteSpace(province))
			{
				return;
			}

			if (provision.business.tax_profiles == null)
			{
				provision.business.tax_profiles = new List<XMLData.Entities.TaxProfile>();
			}

			String taxType = GetTaxProfileType(data.TaxType, province);

			// This duplicate check also ends the recursive GST/HST call when a GST/HST profile
			// already exists.
			if (taxType == null || provision.business.tax_profiles.Any(x => x.tax_type == taxType))
			{
				return;
			}

			XMLData.Entities.TaxProfile profile = new XMLData.Entities.TaxProfile();

			String taxNumber;
			String taxNumberSuffix;
			GetTaxNumber(taxType, data.GovtTaxID, out taxNumber, out taxNumberSuffix);

			profile.tax_type = taxType;
			profile.tax_number = taxNumber;
			profile.tax_number_suffix = taxNumberSuffix;
			profile.collect_tax = true;
			
			//Validate the object
			new ImportTaxProfile().Validate(profile, profile.tax_type, true, true);

			provision.business.tax_profiles.Add(profile);

			if (taxType.Contains("PST"))
			{
				// Works on a clone rather than data. The clone's "GST HST" text maps to
				// CA_GST_HST, which lacks "PST", so the recursion stops after one level.
				S50Data.Entities.XmlObjects.TaxAuthority gstHstAuthority = data.Clone() as S50Data.Entities.XmlObjects.TaxAuthority;
				gstHstAuthority.TaxType = "GST HST";
				CreateTaxProfile(provision, gstHstAuthority, province);
			}
		}

		protected override bool ProcessEntity(ISourceEntity source)
		{
			// Processes nothing and reports false; profiles here come from the static
			// CreateTaxProfile.
			return false;
		}

		private static String GetTaxProfileType(String taxType, String province)
		{
			if (taxType == null)
			{
				return null;
			}

			// Matching is case-sensitive substring matching. GST/HST is tested first, so text
			// containing both "GST" and "PST" maps to CA_GST_HST.
			if (taxType.Contains("GST") || taxType.Contains("HST") || taxType.Contains("TVH") || taxType.Contains("TPS"))
			{
				return "CA_GST_HST";
			}
			else if (taxType.Contains("PST") || taxType.Contains("QST") || taxType.Contains("TVP"))
			{
				province = XMLEnums.AddressRegion.GetProvince(province);
				switch (province)
				{
					case "SK":
						return "CA_PST_SK";
					case "MB":
						return "CA_PST_MB";
					case "QC":
						return "CA_QST";
					// Any other province, including unrecognised ones, falls back to the BC PST
					// type.
					default:
						return "CA_PST_BC";
				}
			}

			return null;
		}

		/// <summary>
		/// Numbers come from the digits of the company's tax ID, zero-filled to each type's length
		/// where digits are missing, for example GST/HST gets nine digits plus
		/// a four-digit suffix. MB and SK get no suffix, so it stays null.
		/// </summary>
		private static void GetTaxNumber(String taxType, String companyTaxNumber, out String taxNumber, out String taxNumberSuffix)
		{
			taxNumber = taxNumberSuffix = null;

			String emptyDigit = "0";
			// A null tax ID gives no digits, so every part below becomes zeros.
			String digits = companyTaxNumber == null ? String.Empty : SanitizeTaxNumber(companyTaxNumber);

			switch (taxType)
			{
				case "CA_GST_HST":
					{
						taxNumber = TakeDigits(digits, 0, 9, emptyDigit);

						taxNumberSuffix = TakeDigits(digits, 9, 4, emptyDigit);
						break;
					}

				case "CA_PST_BC":
					{
						taxNumber = TakeDigits(digits, 0, 4, emptyDigit);
						taxNumberSuffix = TakeDigits(digits, 4, 4, emptyDigit);
						break;
					}

				case "CA_PST_MB":
					{
						taxNumber = TakeDigits(digits, 0, 9, emptyDigit);
						break;
					}


				case "CA_PST_SK":
					{
						taxNumber = TakeDigits(digits, 0, 7, emptyDigit);
						break;
					}


				case "CA_QST":
					{
						taxNumber = TakeDigits(digits, 0, 10, emptyDigit);
						taxNumberSuffix = TakeDigits(digits, 10, 4, emptyDigit);
						break;
					}
			}

			return;
		}

		private static String TakeDigits(String digits, int start, int length, String emptyDigit)
		{
			// Example: digits "12345" with start 4 and length 4 needs 8 characters, so the result
			// is "0000", not a padded "5000"; a partial slice is never kept.
			if (digits.Length >= start + length)
			{
				return digits.Substring(start, length);
			}

			return emptyDigit.Repeat(length);
		}

		private static String SanitizeTaxNumber(string taxNumber)
		{
			// Strips every non-digit, so "12345 6789 RT0001" becomes "1234567890001". For
			// CA_GST_HST that splits into number 123456789 and suffix 0001.
			Regex rgx = new Regex("[^\\d]");
			String converted = rgx.Replace(taxNumber, "");

			if (converted.Trim().Length > 0)
			{
				return converted;
			}

			return EMPTY_TAXNUMBER;
		}

		protected override void ResetEntities()
		{
		}

		protected override void SaveEntity(ISourceEntity source)
		{
		}
	}
}
