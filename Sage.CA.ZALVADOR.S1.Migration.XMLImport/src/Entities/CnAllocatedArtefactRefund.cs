using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the CnAllocatedArtefactRefundObject schema
	/// </summary>
	[SchemaObject]
	public class CnAllocatedArtefactRefund : ITargetEntity {
		/// <summary>
		/// The refund version of the allowed artefact types. It has no SALES_INVOICE or
		/// PURCHASE_INVOICE, so only credit-side and payment artefacts can be refunded. Keep this
		/// list in step with the enum list on artefact_type.
		/// </summary>
		public class ArtefactType {
			public const string SALES_CREDIT_NOTE = "SALES_CREDIT_NOTE";
			public const string PURCHASE_CREDIT_NOTE = "PURCHASE_CREDIT_NOTE";
			public const string SALES_QUICK_ENTRY = "SALES_QUICK_ENTRY";
			public const string PURCHASE_QUICK_ENTRY = "PURCHASE_QUICK_ENTRY";
			public const string CUSTOMER_OPENING_BALANCE = "CUSTOMER_OPENING_BALANCE";
			public const string SUPPLIER_OPENING_BALANCE = "SUPPLIER_OPENING_BALANCE";
			public const string CONTACT_PAYMENT = "CONTACT_PAYMENT";
		}

		#region Members
		/// <summary>
		/// Required.  The amount of the refund.
		/// </summary>
		[SchemaNumberValue(true, 0, double.MaxValue, 0.01, true)]
		public decimal? amount {
			// Unlike the allocation amount, which allows values down to double.MinValue, the lower
			// bound here is 0, so a refund amount cannot be negative.
			get; set;
		}

		/// <summary>
		/// The id or number of the artefact. The following notes apply:
		///  Artefacts with an id or number less than 1 aren't accepted and will result in an error.
		///  If you use a number, then use the name of the number tag property of the respective artefact's type.
		/// </summary>
		[SchemaStringValue(false, 1, 32, null)]
		public string artefact_id {
			// Optional and limited to 1 to 32 characters when present. An empty string does not
			// meet the minimum length of 1, so leave the value null rather than blank when there
			// is no id.
			get; set;
		}

		/// <summary>
		/// Required.  The type of the artefact.
		/// </summary>
		[SchemaEnumValue(true, new string[] { "SALES_CREDIT_NOTE", "PURCHASE_CREDIT_NOTE", "SALES_QUICK_ENTRY", "PURCHASE_QUICK_ENTRY", "CUSTOMER_OPENING_BALANCE", "SUPPLIER_OPENING_BALANCE", "CONTACT_PAYMENT" })]
		public string artefact_type {
			// This must be one of the seven strings listed. The check matches the exact text, so
			// values such as "sales_credit_note" are outside the list.
			get; set;
		}

		/// <summary>
		/// The id of the Line Item being allocated.
		/// </summary>
		[SchemaStringValue(false, 1, 32, null)]
		public string id {
			get; set;
		}
		#endregion
		#region ITargetEntity Members
		/// <summary>
		/// As in the other entities, every interface member here throws NotImplementedException.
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
