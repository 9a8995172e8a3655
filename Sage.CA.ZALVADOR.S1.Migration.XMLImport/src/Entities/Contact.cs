/*
 * Contact describes one customer or vendor: its addresses, bank details, credit days and limit,
 * default ledger accounts and tax rate, currency, locale and identifiers. contact_type_ids takes
 * its allowed values from the nested ContactTypeIds constants, so adding a type means changing
 * both the constants and the array passed to SchemaEnumValue.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
	[SchemaObject]
	public partial class Contact : TargetEntityBase, ITargetEntity
	{
		/// <summary>
		/// These are const strings, which lets the attribute on contact_type_ids use them as
		/// arguments.
		/// </summary>
		public class ContactTypeIds
		{
			public const string CUSTOMER = "CUSTOMER";
			public const string VENDOR = "VENDOR";
		}
		[SchemaArrayValue(false)]
		public IList<Address> addresses { get; set; }

		[SchemaValue(false)]
		public ContactBank bank_account_details { get; set; }

		[SchemaEnumValue(true, new string[] { Contact.ContactTypeIds.CUSTOMER, Contact.ContactTypeIds.VENDOR })]
		public IList<string> contact_type_ids { get; set; }
		[SchemaNumberValue(false, 0, 365, double.NaN, false)]
		public decimal? credit_days { get; set; }
		/// <summary>
		/// Only credit_limit passes 0.01 as the fourth argument, where credit_days and the settings
		/// counters pass NaN. double.MaxValue leaves the upper bound effectively open.
		/// </summary>
		[SchemaNumberValue(false, 0, double.MaxValue, 0.01, false)]
		public decimal? credit_limit { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string credit_terms_and_conditions { get; set; }
		[SchemaStringValue(false, 3, 3, "^[A-Z]{3}$")] //3 char ISO currency string
		public string currency_id { get; set; }
		[SchemaStringValue(false, 1, 32)]
		public string default_purchase_ledger_account_id { get; set; }
		[SchemaStringValue(false, 1, 32)]
		public string default_sales_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 32)]
		public string default_sales_tax_rate_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string id { get; set; }
		[SchemaStringValue(false, 0, 10, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string locale { get; set; }
		/// <summary>
		/// name passes true and 1, but unlike reference and telephone its filter lacks the \s+\z
		/// alternative, so a name of only spaces still matches the pattern.
		/// </summary>
		[SchemaStringValue(true, 1, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string name { get; set; }
		[SchemaStringValue(false, 0, 4000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string notes { get; set; }
		[SchemaStringValue(false, 1, 32)]
		public string product_sales_price_type_id { get; set; }
		[SchemaStringValue(false, 1, 10, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
		public string reference { get; set; }
		/// <summary>
		/// The pattern is anchored only at the start, so it checks that the first two characters
		/// are capital letters and ignores the rest. For example, AB123 matches and ab123 does not.
		/// </summary>
		[SchemaStringValue(false, 0, 255, "^[A-Z]{2}")]
		public string tax_number { get; set; }
	}
}
