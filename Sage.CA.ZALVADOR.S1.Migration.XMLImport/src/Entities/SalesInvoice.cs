using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    /// <summary>
    /// The sales side of PurchaseInvoice: a customer invoice with its addresses and lines.
    /// </summary>
    [SchemaObject]
    public partial class SalesInvoice : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// Required customer reference, 1 to 32 characters.
        /// </summary>
        [SchemaStringValue(true, 1, 32)]
        public string contact_id { get; set; }

        [SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
        public string date { get; set; }

        /// <summary>
        /// If this is omitted, the contact's default delivery address is used.
        /// </summary>
        [SchemaValue(false)]
        public ArtefactAddress delivery_address { get; set; }

        [SchemaStringValue(true, 1, 10, @"^\d{4}\-\d{2}\-\d{2}$")]
        public string due_date { get; set; }

        [SchemaStringValue(true, 1, 32)]
        public string id { get; set; }

        /// <summary>
        /// An invoice needs at least one line; null or empty fails validation.
        /// </summary>
        [SchemaArrayValue(true, 1, int.MaxValue)]
        public IList<SalesArtefactLine> invoice_lines { get; set; }

        /// <summary>
        /// Optional whole number, numbered from the invoices already converted.
        /// </summary>
        [SchemaNumberValue(false, 1, 999999999, double.NaN, false)]
        public decimal? invoice_number { get; set; }

        /// <summary>
        /// If this is omitted, the contact's main address is used.
        /// </summary>
        [SchemaValue(false)]
        public ArtefactMainAddress main_address { get; set; }

        [SchemaStringValue(false, 0, 4000, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string notes { get; set; }

        [SchemaStringValue(false, 0, 25, @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")]
        public string reference { get; set; }

        /// <summary>
        /// Required and in whole cents. It may be negative: a discount adjustment invoice carries
        /// the negated discount.
        /// </summary>
        [SchemaNumberValue(true, Double.MinValue, Double.MaxValue, 0.01, false)]
        public decimal? total_amount { get; set; }
    }
}
