/*
 * Describes a purchase credit note: a contact and date, a list of PurchaseArtefactLine entries,
 * free-text notes and references, a tax region and a total, each carrying its rule in an
 * attribute. The nested TaxAddressRegionId class names each region code so callers can set
 * tax_address_region_id without a literal.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class PurchaseCreditNote : TargetEntityBase, ITargetEntity
    {
        [SchemaStringValue(
            true,
            1,
            32
            )
        ]
        public string contact_id { get; set; }

        /// <summary>
        /// credit_note_lines is an IList of PurchaseArtefactLine, so each line brings its own
        /// attribute rules. The arguments 1 and int.MaxValue are the same as on
        /// PurchaseInvoice.invoice_lines.
        /// </summary>
        [SchemaArrayValue(
            true,
            1,
            int.MaxValue
            )
        ]
        public IList<PurchaseArtefactLine> credit_note_lines { get; set; }

        /// <summary>
        /// The anchored pattern accepts exactly four digits, a hyphen, two digits, a hyphen and two
        /// digits. That is ten characters, the same figure as the third argument.
        /// </summary>
        [SchemaStringValue(
            true,
            1,
            10,
            @"^\d{4}\-\d{2}\-\d{2}$"
            )
        ]
        public string date { get; set; }
        [SchemaStringValue(
            true,
            1,
            32
            )
        ]
        public string id { get; set; }
        [SchemaStringValue(
            false,
            0,
            4000,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string notes { get; set; }
        [SchemaStringValue(
            false,
            0,
            25,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string reference { get; set; }

        /// <summary>
        /// The 13 codes are ISO 3166-2 subdivision codes for Canada's provinces and territories.
        /// They are the same strings held by TaxAddressRegionId below.
        /// </summary>
        [SchemaEnumValue(
            false,
            "CA-AB",
            "CA-BC",
            "CA-ON",
            "CA-QC",
            "CA-NS",
            "CA-NB",
            "CA-MB",
            "CA-PE",
            "CA-SK",
            "CA-NL",
            "CA-NT",
            "CA-YT",
            "CA-NU"
            )
        ]
        public string tax_address_region_id { get; set; }
        [SchemaNumberValue(
            true,
            0,
            Double.MaxValue,
            0.01,
            true
            )
        ]
        public decimal? total_amount { get; set; }
        [SchemaStringValue(
            false,
            0,
            25,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string vendor_reference { get; set; }

        /// <summary>
        /// Hyphens are not legal in C# identifiers, so each constant's name uses an underscore
        /// while its value keeps the hyphen: CA_ON holds "CA-ON".
        /// </summary>
        public class TaxAddressRegionId
        {
            public const string CA_AB = "CA-AB";
            public const string CA_BC = "CA-BC";
            public const string CA_ON = "CA-ON";
            public const string CA_QC = "CA-QC";
            public const string CA_NS = "CA-NS";
            public const string CA_NB = "CA-NB";
            public const string CA_MB = "CA-MB";
            public const string CA_PE = "CA-PE";
            public const string CA_SK = "CA-SK";
            public const string CA_NL = "CA-NL";
            public const string CA_NT = "CA-NT";
            public const string CA_YT = "CA-YT";
            public const string CA_NU = "CA-NU";
        }
    }
}
