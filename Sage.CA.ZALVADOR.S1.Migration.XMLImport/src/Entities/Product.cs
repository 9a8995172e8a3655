using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the ProductObject schema
	/// </summary>
	[SchemaObject]
	public class Product : ITargetEntity {
		#region Members
		/// <summary>
		/// The cost price of the product.
		/// </summary>
		[SchemaNumberValue(false, 0, double.MaxValue, 0.01, false)]
		public decimal? cost_price {
			// Optional and cannot be negative. Null omits the cost price.
			get; set;
		}

		/// <summary>
		/// Required. The description of the product as it appears on both invoices and purchase invoices. This is also used as the default description for the purchase and sales description.
		/// </summary>
		[SchemaStringValue(true, 1, 255, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
		public string description {
			// Required and 1 to 255 characters long. A value of only whitespace is rejected by the
			// \s+\z branch of the pattern. Because this text is also the default for the purchase
			// and sales descriptions, it limits what those default to.
			get; set;
		}

		/// <summary>
		/// Required. The id of the product.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			get; set;
		}

		/// <summary>
		/// Required. The item code of the product as it appears on both invoices and purchase invoices.
		/// </summary>
		[SchemaStringValue(true, 1, 25, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
		public string item_code {
			// Limited to 25 characters, which is far shorter than the description. Longer codes
			// from the source data must be shortened before sending. A code of only whitespace is
			// rejected.
			get; set;
		}

		/// <summary>
		/// A freeform field for storing internal notes about a product.
		/// </summary>
		[SchemaStringValue(false, 0, 500, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string notes {
			// Optional, up to 500 characters. An empty string is allowed here because the minimum
			// length is 0.
			get; set;
		}

		/// <summary>
		/// The default description used for purchase invoices.
		/// </summary>
		[SchemaStringValue(false, 0, 255, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string purchase_description {
			get; set;
		}

		/// <summary>
		/// Required. The id of the ledger account (found in the chart of accounts) to which purchases of this product will be posted.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string purchase_ledger_account_id {
			// Required. This is a chart-of-accounts id, not a ledger code or name.
			get; set;
		}

		/// <summary>
		/// Required. The id of the ledger account (found in the chart of accounts) to which sales of this product will be posted.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string sales_ledger_account_id {
			get; set;
		}

		/// <summary>
		/// The collection of product sales prices. This collection can contain a minimum of 0 and maximum of 10 members.
		/// </summary>
		[SchemaArrayValue(false, 0, 10)]
		public IList<ProductSalesPrice> sales_prices {
			// From 0 to 10 entries. Each entry's product_sales_price_type_id should refer to a
			// price band id. An eleventh entry fails validation.
			get; set;
		}

		/// <summary>
		/// The id of the default supplier for this product.
		/// </summary>
		[SchemaStringValue(false, 1, 32, null)]
		public string usual_supplier_id {
			// Optional. When present it must be 1 to 32 characters, so use null rather than an
			// empty string.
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
