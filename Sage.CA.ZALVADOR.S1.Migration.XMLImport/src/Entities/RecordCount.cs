/*
 * Holds two counts for the XML import, one of bank accounts and one of contacts, with the limits
 * for each given by the attribute on its property. Both are nullable decimals, so a count that is
 * never set stays null rather than zero.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the RecordCountObject schema
	/// </summary>
	[SchemaObject]
	public class RecordCount : ITargetEntity {
		#region Members
		/// <summary>
		/// The number of elements in a specific entity.
		/// </summary>
		[SchemaNumberValue(true, 0, double.MaxValue, 1, false)]
		public decimal? bank_account_count {
			// Money fields elsewhere pass 0.01 after their range, but this count passes 1 after
			// its range of 0 to double.MaxValue. It also passes true in the position that Required
			// fields use, even though its summary does not say Required.
			get; set;
		}

		/// <summary>
		/// The number of elements in a specific entity.
		/// </summary>
		[SchemaNumberValue(true, 0, double.MaxValue, 1, false)]
		public decimal? contact_count {
			get; set;
		}
		#endregion
		#region ITargetEntity Members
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
