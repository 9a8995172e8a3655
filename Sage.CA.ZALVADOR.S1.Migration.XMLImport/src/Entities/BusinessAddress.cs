/*
 * Holds a Canadian business address, with each string's rules given as SchemaStringValue
 * arguments. city and street_1 use the filter that also rejects blank values, while street_2 and
 * postcode use the plain markup filter. country and county take fixed code lists.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
	[SchemaObject]
	public partial class BusinessAddress : TargetEntityBase, ITargetEntity

	{
		[SchemaStringValue(true, 1, 50, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
		public string city { get; set; }
		/// <summary>
		/// Only the literal CA matches this pattern.
		/// </summary>
		[SchemaStringValue(true, 1, 2, "^(CA)$")]
		public string country { get; set; }
		/// <summary>
		/// The pattern accepts only these thirteen two-letter province and territory codes, so an
		/// empty value fails the pattern even though the second argument is 0.
		/// </summary>
		[SchemaStringValue(true, 0, 2, "^(AB|BC|ON|QC|NS|NB|MB|PE|SK|NL|NT|YT|NU)$")]
		public string county { get; set; }
		[SchemaStringValue(false, 0, 10, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string postcode { get; set; }
		[SchemaStringValue(true, 1, 50, "\\A(?!(\\s+\\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*)))")]
		public string street_1 { get; set; }
		[SchemaStringValue(false, 0, 50, "\\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\\{|\\}|(?i)&lt|&#|(?i)u003c|\\\";|eval\\(|\\wedirect\\s3|\\\\(?i)x3c)(.*))")]
		public string street_2 { get; set; }
	}
}
