using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
	/// <summary>
	/// This is a representation of the CnAllocatedArtefactObject schema
	/// </summary>
	[SchemaObject]
	public class CnAllocatedArtefact : ITargetEntity
	{
		/// <summary>
		/// Constants mirroring the values allowed for artefact_type. They must stay in step with
		/// the string list in that field's SchemaEnumValue attribute, because the attribute holds
		/// its own copy and does not read these constants. A value added here alone would still be
		/// rejected by validation.
		/// </summary>
		public class ArtefactType
		{
			public const string SALES_INVOICE = "SALES_INVOICE";
			public const string PURCHASE_INVOICE = "PURCHASE_INVOICE";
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
		/// Required.  The amount allocated.
		/// </summary>
		[SchemaNumberValue(true, double.MinValue, double.MaxValue, 0.01, false)]
		public decimal? amount
		{ get; set; }

		/// <summary>
		/// The id or number of the artefact. The following notes apply:
		///  Artefacts with an id or number less than 1 aren't accepted and will result in an error.
		///  If you use a number, then use the name of the number tag property of the respective artefact's type.
		/// </summary>
		[SchemaStringValue(false, 1, 32, null)]
		public string artefact_id
		{ get; set; }

		/// <summary>
		/// Required.  The type of the artefact.
		/// </summary>
		[SchemaEnumValue(true, new string[] { "SALES_INVOICE", "PURCHASE_INVOICE", "SALES_CREDIT_NOTE", "PURCHASE_CREDIT_NOTE", "SALES_QUICK_ENTRY", "PURCHASE_QUICK_ENTRY", "CUSTOMER_OPENING_BALANCE", "SUPPLIER_OPENING_BALANCE", "CONTACT_PAYMENT" })]
		public string artefact_type
		{ get; set; }

		/// <summary>
		/// The id of the Line Item being allocated.
		/// </summary>
		[SchemaStringValue(false, 1, 32, null)]
		public string id
		{ get; set; }
		#endregion
		#region ITargetEntity Members
		/// <summary>
		/// The ITargetEntity members below all throw NotImplementedException. Any caller that
		/// lists, clones or reports this entity through the interface will fail at run time.
		/// </summary>
		public IEnumerable<string> ApiFieldHeaders()
		{
			throw new NotImplementedException();
		}

		public ITargetEntity Clone()
		{
			throw new NotImplementedException();
		}

		public string DisplayName()
		{
			throw new NotImplementedException();
		}

		public int DisplayOrderNumber()
		{
			throw new NotImplementedException();
		}

		public string EntityId()
		{
			throw new NotImplementedException();
		}

		public string EntityName()
		{
			throw new NotImplementedException();
		}

		public IEnumerable<string> FieldValues()
		{
			throw new NotImplementedException();
		}

		public IEnumerable<string> FriendlyFieldHeaders()
		{
			throw new NotImplementedException();
		}

		public object GetDataValidations()
		{
			throw new NotImplementedException();
		}

		public string ReportingName()
		{
			throw new NotImplementedException();
		}

		public IEnumerable<object> Fields()
		{
			throw new NotImplementedException();
		}
		#endregion
	}
}
