/*
 * Describes a price rate type record for the XML import as an id and a name, with the limits for
 * each value given as arguments to the attribute on its property. The class implements
 * ITargetEntity, but the state shown is only these two plain auto-properties, which do no checking
 * of their own.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities {
	/// <summary>
	/// This is a representation of the PriceRateTypeObject schema
	/// </summary>
	[SchemaObject]
	public class PriceRateType : ITargetEntity {
		#region Members
		/// <summary>
		/// Required. The id of the price rate type.
		/// </summary>
		[SchemaStringValue(true, 1, 32, null)]
		public string id {
			get; set;
		}

		/// <summary>
		/// Required. The name of the price rate type.
		/// </summary>
		[SchemaStringValue(true, 1, 255, @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")]
		public string name {
			// The name pattern is a negative lookahead anchored at the start of the text. A value
			// made only of whitespace fails, and so does one containing '<', '{', '}' or an entity
			// form such as "&amp;".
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
