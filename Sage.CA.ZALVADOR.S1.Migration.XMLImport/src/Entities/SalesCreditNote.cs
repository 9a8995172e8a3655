using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// The sales side of PurchaseCreditNote: a customer credit note with its addresses and lines.
    /// </summary>
    [SchemaObject]
    public partial class SalesCreditNote : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Required customer reference, 1 to 32 characters.
        /// </summary>
        [SchemaStringValue(true, 1, 32)]
        public string contact_id { get; set; }

        /// <summary>
        /// At least one line is required, so a null or empty list fails validation.
        /// </summary>
        [SchemaArrayValue(true, 1, int.MaxValue)]
        public IList<SalesArtefactLine> credit_note_lines { get; set; }

        /// <summary>
        /// Optional whole number, numbered from the credit notes already converted.
        /// </summary>
        [SchemaNumberValue(false, 1, 999999999, double.NaN, false)]
        public decimal? credit_note_number { get; set; }

        [SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        [SchemaValue(false)]
        public ArtefactAddress delivery_address { get; set; }

        [SchemaStringValue(true, 1, 32)]
        public string id { get; set; }

        [SchemaValue(false)]
        public ArtefactMainAddress main_address { get; set; }

        [SchemaStringValue(false, 0, 4000, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string notes { get; set; }

        [SchemaStringValue(false, 0, 25, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string reference { get; set; }

        /// <summary>
        /// Required and in whole cents; the sign follows the source document.
        /// </summary>
        [SchemaNumberValue(true, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? total_amount { get; set; }
    }
}
