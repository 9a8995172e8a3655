using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the CnContactAllocationObject schema
	/// </summary>
	[SchemaObject]
	public class CnContactAllocation : ITargetEntity {
		#region Members
		/// <summary>
		/// Required.  Line items to be allocated together. There can be a minimum of 2 instances in this array.
		/// </summary>
		[SchemaArrayValue(true, 2, int.MaxValue)]
		public IList<AllocatedArtefact> allocated_artefacts {
			// Allocating means pairing line items against each other, so the attribute requires at
			// least 2 entries. A list with one entry, an empty list or null fails, because the
			// field is also required.
			get; set;
		}

		/// <summary>
		/// Required.  The id of the Contact Account the allocation will belong to.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			// This is the id of the contact account, not of the allocation. It is required and
			// must be 1 to 32 characters long.
			get; set;
		}
		#endregion
		#region ITargetEntity Members
		/// <summary>
		/// Every ITargetEntity member in this class throws NotImplementedException.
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
