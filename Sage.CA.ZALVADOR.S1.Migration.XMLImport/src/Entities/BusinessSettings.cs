/*
 * Holds business-wide settings: ledger account ids for charges, discounts, interest, carriage,
 * exchange differences, sales and purchases, plus document number counters and prefixes, terms and
 * notes, currency switches and key dates. Ledger account ids are plain strings with bounds 1 and
 * 32 and no pattern. Free text reuses the markup filter seen on Business, and the dates use a
 * digit-and-dash pattern.
 */
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
	[SchemaObject]
	public partial class BusinessSettings : TargetEntityBase, ITargetEntity
	{
		/// <summary>
		/// The pattern asks for four digits, a dash, two digits, a dash and two digits, which is
		/// ten characters and matches the 10 passed as the third argument. The pattern has no ^ or
		/// $ anchors.
		/// </summary>
		[SchemaStringValue(false, 0, 10, "\\d{4}-\\d{2}-\\d{2}")]
		public string accounts_start_date { get; set; }
		/// <summary>
		/// Most ledger account ids here pass true as the first argument, but bank charges passes
		/// false, as do the service_purchase and stock_purchase ids.
		/// </summary>
		[SchemaStringValue(false, 1, 32)]
		public string bank_charges_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string bank_interest_charges_paid_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string bank_interest_received_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string carriage_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string customer_receipt_discount_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string delivery_note_terms_and_conditions { get; set; }
		/// <summary>
		/// The number prefixes (estimate, quote, quick entry, sales invoice and sales credit note)
		/// all pass 6 as the third argument and use the markup filter.
		/// </summary>
		[SchemaStringValue(false, 0, 6, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string estimate_number_prefix { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string estimate_terms_and_conditions { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string exchange_rate_gains_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string exchange_rate_losses_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string invoice_terms_and_conditions { get; set; }
		[SchemaValue(false)]
		public bool? multi_currency_enabled { get; set; }
		/// <summary>
		/// The counters pass 1 and 999999999 as bounds and NaN as the fourth argument, where
		/// credit_limit on Contact passes 0.01. Being decimal?, an absent counter stays null.
		/// </summary>
		[SchemaNumberValue(false, 1, 999999999, double.NaN, false)]
		public decimal? next_credit_note_number { get; set; }
		[SchemaNumberValue(false, 1, 999999999, double.NaN, false)]
		public decimal? next_invoice_number { get; set; }
		[SchemaNumberValue(false, 1, 999999999, double.NaN, false)]
		public decimal? next_quote_number { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string note_on_credit_note { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string note_on_invoice { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string other_payment_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string other_receipt_ledger_account_id { get; set; }
		/// <summary>
		/// The price and rate type lists pass extra bounds of 0 and 10, unlike the bare
		/// SchemaArrayValue(false) lists on Business.
		/// </summary>
		[SchemaArrayValue(false, 0, 10)]
		public IList<PriceRateType> product_price_types { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string product_purchase_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string product_sales_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string purchase_discount_ledger_account_id { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string purchase_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 6, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string quick_entry_prefix { get; set; }
		[SchemaStringValue(false, 0, 6, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string quote_number_prefix { get; set; }
		[SchemaStringValue(false, 0, 2000, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string quote_terms_and_conditions { get; set; }
		[SchemaStringValue(false, 0, 6, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string sales_credit_note_number_prefix { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string sales_discount_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 6, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string sales_invoice_number_prefix { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string sales_ledger_account_id { get; set; }
		/// <summary>
		/// All three bool settings are nullable, so a null value stays distinct from false.
		/// </summary>
		[SchemaValue(false)]
		public bool? separate_invoice_credit_note_numbering { get; set; }
		[SchemaStringValue(false, 1, 32)]
		public string service_purchase_ledger_account_id { get; set; }
		[SchemaArrayValue(false, 0, 10)]
		public IList<PriceRateType> service_rate_types { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string service_sales_ledger_account_id { get; set; }
		[SchemaStringValue(false, 1, 32)]
		public string stock_purchase_ledger_account_id { get; set; }
		[SchemaValue(false)]
		public bool? use_live_exchange_rates { get; set; }
		[SchemaStringValue(true, 1, 32)]
		public string vendor_payment_discount_ledger_account_id { get; set; }
		[SchemaStringValue(false, 0, 10, "\\d{4}-\\d{2}-\\d{2}")]
		public string year_end_date { get; set; }
		/// <summary>
		/// This shares the date pattern used by accounts_start_date and year_end_date.
		/// </summary>
		[SchemaStringValue(false, 0, 10, "\\d{4}-\\d{2}-\\d{2}")]
		public string year_end_lockdown_date { get; set; }
	}
}
