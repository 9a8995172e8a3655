using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the CnContactRefundObject schema
	/// </summary>
	[SchemaObject]
	public class CnContactRefund : ITargetEntity {
		/// <summary>
		/// Constants for payment_method_id. The attribute keeps its own literal list, so both must
		/// be changed together. Leaving the field null lets the service apply the Default Payment
		/// Method setting.
		/// </summary>
		public class PaymentMethodId {
			public const string CHECK = "CHECK";
			public const string CASH = "CASH";
			public const string CREDIT_DEBIT = "CREDIT_DEBIT";
			public const string ELECTRONIC = "ELECTRONIC";
			public const string ONLINE_PAYMENT = "ONLINE_PAYMENT";
		}

		#region Members
		/// <summary>
		/// Required.  List of artefacts the refund is applied to. An array must have  at least one entry.
		/// </summary>
		[SchemaArrayValue(true, 1, int.MaxValue)]
		public IList<AllocatedArtefactRefund> allocated_artefacts {
			// At least one artefact is required. The array has no upper bound other than
			// int.MaxValue.
			get; set;
		}

		/// <summary>
		/// Required.  The date of the refund.
		/// </summary>
		[SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
		public string date {
			// The pattern only checks the yyyy-mm-dd shape, for example "2019-13-45" passes.
			// Calendar validity is not checked here. The shape is exactly 10 characters, which
			// matches the maximum length.
			get; set;
		}

		/// <summary>
		/// Required.  The id of the refund.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			get; set;
		}

		/// <summary>
		/// The payment method of the refund.	If no payment method is supplied, the payment method  defined by the Default Payment Method business setting  is applied.
		/// </summary>
		[SchemaEnumValue(false, new string[] { "CHECK", "CASH", "CREDIT_DEBIT", "ELECTRONIC", "ONLINE_PAYMENT" })]
		public string payment_method_id {
			get; set;
		}

		/// <summary>
		/// Some text that describes the refund.
		/// </summary>
		[SchemaStringValue(false, 0, 25, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
		public string reference {
			// Up to 25 characters. The pattern rejects text containing '<', '{', '}',
			// character-entity forms such as "&amp;", and encoded forms of '<'. Text copied from
			// the source data may need cleaning before it fits.
			get; set;
		}

		/// <summary>
		/// Required. The total amount of the refund, **including VAT.**
		/// </summary>
		[SchemaNumberValue(true, 0, double.MaxValue, 0.01, true)]
		public decimal? total_amount {
			// The total includes VAT and cannot be negative.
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
