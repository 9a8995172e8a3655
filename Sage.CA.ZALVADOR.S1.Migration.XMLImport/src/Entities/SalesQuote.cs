using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the SalesQuoteObject schema
	/// </summary>
	[SchemaObject]
	public class SalesQuote : ITargetEntity {
		/// <summary>
		/// Constants for shipping_tax_rate_id. The SchemaEnumValue attribute repeats all 31 values
		/// in the same order as literals, so a value must be added or removed in both places.
		/// </summary>
		public class ShippingTaxRateId {
			public const string GST_PST_SK = "GST_PST_SK";
			public const string GST_PST_SK_1 = "GST_PST_SK_1";
			public const string GST_PST_BC = "GST_PST_BC";
			public const string GST_PST_BC_1 = "GST_PST_BC_1";
			public const string GST_PST_BC_2 = "GST_PST_BC_2";
			public const string GST_PST_BC_3 = "GST_PST_BC_3";
			public const string GST_PST_BC_4 = "GST_PST_BC_4";
			public const string GST_PST_MB = "GST_PST_MB";
			public const string GST_PST_MB_1 = "GST_PST_MB_1";
			public const string GST_QST = "GST_QST";
			public const string HST_NB = "HST_NB";
			public const string HST_NL = "HST_NL";
			public const string HST_ON = "HST_ON";
			public const string HST_PE = "HST_PE";
			public const string HST_NS = "HST_NS";
			public const string GST = "GST";
			public const string HST_NB_NL_NS_ON_PE = "HST_NB_NL_NS_ON_PE";
			public const string HST_NB_NL_ON = "HST_NB_NL_ON";
			public const string PST_SK = "PST_SK";
			public const string PST_SK_1 = "PST_SK_1";
			public const string PST_BC = "PST_BC";
			public const string PST_BC_1 = "PST_BC_1";
			public const string PST_BC_2 = "PST_BC_2";
			public const string PST_BC_3 = "PST_BC_3";
			public const string PST_BC_4 = "PST_BC_4";
			public const string PST_MB = "PST_MB";
			public const string PST_MB_1 = "PST_MB_1";
			public const string QST = "QST";
			public const string ZERO = "ZERO";
			public const string EXEMPT = "EXEMPT";
			public const string NO_TAX = "NO_TAX";
		}

		#region Members
		/// <summary>
		/// Required. The id of the contact account which the sales quote is being issued to.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string contact_id {
			// Required. The delivery_address and main_address defaults are taken from this
			// contact.
			get; set;
		}

		/// <summary>
		/// Required. The date the quote is being issued.
		/// </summary>
		[SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
		public string date {
			// Uses the same yyyy-mm-dd shape check as expiry_date. This code does not check that
			// the expiry date comes after this date.
			get; set;
		}

		/// <summary>
		/// A flag to indicate whether the quote has been declined or not.
		/// </summary>
		[SchemaValue(false)]
		public bool? declined {
			// Nullable so that an unset flag is omitted instead of being sent as false.
			get; set;
		}

		/// <summary>
		/// If this is omitted, will use the contact's default delivery address (if this exists).
		/// </summary>
		[SchemaValue(false)]
		public ArtefactAddress delivery_address {
			// Null means the contact's default delivery address is used, if the contact has one.
			get; set;
		}

		/// <summary>
		/// Required. The date the quote expires
		/// </summary>
		[SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
		public string expiry_date {
			// Required. Only the yyyy-mm-dd shape is checked.
			get; set;
		}

		/// <summary>
		/// Required. The id of the sales quote
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			get; set;
		}

		/// <summary>
		/// If this is omitted, will use the contact's main address (if this exists).
		/// </summary>
		[SchemaValue(false)]
		public ArtefactMainAddress main_address {
			// Null means the contact's main address is used, if the contact has one.
			get; set;
		}

		/// <summary>
		/// Some text that describes the quote.
		/// </summary>
		[SchemaStringValue(false, 0, 4000, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string notes {
			get; set;
		}

		/// <summary>
		/// Required. The quote lines that appear on the quote. An array must have at least one entry.
		/// </summary>
		[SchemaArrayValue(true, 1, int.MaxValue)]
		public IList<SalesArtefactLine> quote_lines {
			// At least one line is required, so null or an empty list fails.
			get; set;
		}

		/// <summary>
		/// The sales quote number.
		/// </summary>
		[SchemaNumberValue(false, 0, 999999999, 1, true)]
		public decimal? quote_number {
			// Optional whole number from 0 to 999999999. A number of ten digits or more is outside
			// the range. Null leaves the number unset.
			get; set;
		}

		/// <summary>
		/// Some text that describes the quote.
		/// </summary>
		[SchemaStringValue(false, 0, 25, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string reference {
			// Up to 25 characters, far shorter than notes. Longer source references must be
			// shortened before sending.
			get; set;
		}

		/// <summary>
		/// The shipping cost.
		/// </summary>
		[SchemaNumberValue(false, 0, double.MaxValue, 0.01, false)]
		public decimal? shipping_net_amount {
			// Optional and cannot be negative. Without shipping_tax_rate_id this code does not set
			// a tax rate for the shipping.
			get; set;
		}

		/// <summary>
		/// The shipping tax rate to be used.
		/// </summary>
		[SchemaEnumValue(false, new string[] { "GST_PST_SK", "GST_PST_SK_1", "GST_PST_BC", "GST_PST_BC_1", "GST_PST_BC_2", "GST_PST_BC_3", "GST_PST_BC_4", "GST_PST_MB", "GST_PST_MB_1", "GST_QST", "HST_NB", "HST_NL", "HST_ON", "HST_PE", "HST_NS", "GST", "HST_NB_NL_NS_ON_PE", "HST_NB_NL_ON", "PST_SK", "PST_SK_1", "PST_BC", "PST_BC_1", "PST_BC_2", "PST_BC_3", "PST_BC_4", "PST_MB", "PST_MB_1", "QST", "ZERO", "EXEMPT", "NO_TAX" })]
		public string shipping_tax_rate_id {
			// Must be one of the 31 listed ids, matched as exact text.
			get; set;
		}

		/// <summary>
		/// Defaulted from document settings.
		/// </summary>
		[SchemaStringValue(false, 0, 4000, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string terms_and_conditions {
			// Up to 4000 characters. Leaving it null lets the value default from document
			// settings.
			get; set;
		}
		#endregion
		#region ITargetEntity Members
		/// <summary>
		/// Every interface member in this class throws NotImplementedException.
		/// </summary>
		public IEnumerable<string> ApiFieldHeaders() {
			throw new NotImplementedException();
		}

		public ITargetEntity Clone() {
			throw new NotImplementedException();
		}

		public string DisplayName() {
			throw new NotImplementedException();
		}

		public int DisplayOrderNumber() {
			throw new NotImplementedException();
		}

		public string EntityId() {
			throw new NotImplementedException();
		}

		public string EntityName() {
			throw new NotImplementedException();
		}

		public IEnumerable<string> FieldValues() {
			throw new NotImplementedException();
		}

		public IEnumerable<string> FriendlyFieldHeaders() {
			throw new NotImplementedException();
		}

		public object GetDataValidations() {
			throw new NotImplementedException();
		}

		public string ReportingName() {
			throw new NotImplementedException();
		}

		public IEnumerable<object> Fields() {
			throw new NotImplementedException();
		}
		#endregion
	}
}
