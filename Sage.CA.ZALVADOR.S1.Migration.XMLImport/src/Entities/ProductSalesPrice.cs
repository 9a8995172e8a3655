using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the ProductSalesPriceObject schema
	/// </summary>
	[SchemaObject]
	public class ProductSalesPrice : ITargetEntity {
		#region Members
		/// <summary>
		/// Required. The id of the product sales price.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			// Required, 1 to 32 characters.
			get; set;
		}

		/// <summary>
		/// Required. The sales price of the product.
		/// </summary>
		[SchemaNumberValue(true, 0, double.MaxValue, 0.01, false)]
		public decimal? price {
			// Required and cannot be negative. A price of 0 is within range.
			get; set;
		}

		/// <summary>
		/// Required. The id of the price rate band in which the sales price resides.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string product_sales_price_type_id {
			// Refers to a price band id, in the same form as PriceRateType.id.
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
