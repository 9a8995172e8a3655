namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System.Collections.Generic;
	using System.Linq;

	/// <summary>
	/// Base for exported entities. The accessor cache is built from the runtime type, so derived
	/// classes get their own properties cached.
	/// </summary>
	public class CacheableEntityBase : ITargetEntity
	{
		protected AccessorCache Cache { get; set; }

		protected CacheableEntityBase()
		{
			// GetType gives the most derived type even inside the base constructor, so subclass
			// properties are included.
			Cache = new AccessorCache(GetType());
		}

		/// <summary>
		/// Returns an IEnumerable of all the fields with the any Friendly ApiHeader names for the target entity
		/// </summary>
		public virtual IEnumerable<string> ApiFieldHeaders()
		{
			return Cache.Accessors().Select(accessor => accessor.ApiHeader);
		}

		/// <summary>
		/// Returns an IEnumerable of all the fields with any friendly DisplayName (excel column header names) for the target entity
		/// </summary>
		public virtual IEnumerable<string> FriendlyFieldHeaders()
		{
			return Cache.Accessors().Select(accessor => accessor.FriendlyHeader);
		}

		/// <summary>
		/// Returns an IEnumerable of all the values that a field currently holds
		/// </summary>
		public IEnumerable<string> FieldValues()
		{
			// Cast throws at enumeration time if any property is not a string. Use Fields for
			// mixed types.
			return Cache.Accessors().Select(accessor => accessor.GetValue(this)).Cast<string>();
		}

		/// <summary>
		/// Returns an IEnumerable of all the values that a field currently holds
		/// </summary>
		public IEnumerable<object> Fields()
		{
			return Cache.Accessors().Select(accessor => accessor.GetValue(this));
		}

		/// <summary>
		/// Opportunity to override in derived classes to supply drop down list for fields
		/// </summary>
		protected virtual Dictionary<string,List<string>> GetDropDownListDictionary()
		{
			return new Dictionary<string, List<string>>();
		}

		public object GetDataValidations()
		{
			var dropDownLists = GetDropDownListDictionary();

			// Count starts at zero and goes up with each appended validation, so it always matches
			// the number of child elements.
			var dataValidations = new DocumentFormat.OpenXml.Spreadsheet.DataValidations { Count = (DocumentFormat.OpenXml.UInt32Value)0U };

			foreach (var dropDownList in dropDownLists)
			{
				// Each dictionary key is used as a column letter, and the validation covers the
				// whole column, e.g. "C" gives the range "C:C".
				dataValidations.Append(CreateDataValidationForDropDownList(dropDownList.Value, dropDownList.Key));
				dataValidations.Count += 1;
			}

			// Null tells the caller to leave out the element entirely when no drop-down lists are
			// defined.
			if (0U != dataValidations.Count)
			{
				return dataValidations;
			}

			return null;
		}

		public virtual string EntityId()
		{
			// Derived entities must override this. The base throws.
			throw new System.NotImplementedException("Must Override this ");
		}

		public string EntityName()
		{
			return GetType().Name;
		}

		public virtual string DisplayName()
		{
			return EntityName();
		}

		public virtual string ReportingName()
		{
			return DisplayName();
		}

		/// <summary>
		/// Assumes the order of the report follows the native S50 form where the CompanyInfo entity/sheet is first and other sheets are added subsequently
		/// </summary>
		public virtual int DisplayOrderNumber()
		{
			return 0;
		}

		public ITargetEntity Clone()
		{
			// Shallow copy: the clone shares the same accessor cache and any reference-typed field
			// values.
			return this.MemberwiseClone() as ITargetEntity;
		}

		private DocumentFormat.OpenXml.Spreadsheet.DataValidation CreateDataValidationForDropDownList(List<string> listItems, string column)
		{
			// Builds an inline list formula, e.g. items A and B give "\"A,B\"". An item that
			// itself holds a comma is split into two entries.
			string list = "\"" + string.Join(",", listItems) + "\"";
			return new DocumentFormat.OpenXml.Spreadsheet.DataValidation
			{
				Type = DocumentFormat.OpenXml.Spreadsheet.DataValidationValues.List,
				AllowBlank = true,
				SequenceOfReferences = new DocumentFormat.OpenXml.ListValue<DocumentFormat.OpenXml.StringValue> { InnerText = column + ":" + column },
				Formula1 = new DocumentFormat.OpenXml.Spreadsheet.Formula1(list)
			};
		}
	}
}
