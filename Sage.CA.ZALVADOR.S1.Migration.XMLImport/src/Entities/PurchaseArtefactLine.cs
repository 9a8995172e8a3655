/*
 * Describes one line of a purchase document and is the element type of the line lists in
 * PurchaseInvoice and PurchaseCreditNote. Compared with PaymentLine, it has description, quantity
 * and unit_price where PaymentLine has details and net_amount. Validation lives entirely in the
 * attributes. The nested TaxRateId constants repeat the 31 codes the tax_rate_id attribute
 * accepts.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class PurchaseArtefactLine : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The leading \s+\z branch rejects whitespace-only text. The rest of the lookahead rejects
        /// markup-like tokens, such as '&lt;', braces or an entity like &amp;amp;, before any line
        /// break.
        /// </summary>
        [SchemaStringValue(
            true,
            1,
            255,
            @"\A(?!(\s+\z|(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*)))")
        ]
        public string description { get; set; }
        
        [SchemaStringValue(
            true,
            1,
            32
            )
        ]
        public string id { get; set; }
        
        [SchemaValue(false)]
        public bool? is_purchase_for_resale { get; set; }

        [SchemaStringValue(
            true,
            1,
            32
            )
        ]
        public string ledger_account_id { get; set; }
        
        /// <summary>
        /// quantity passes 0 as its lower bound, so it is the only number on this line not given
        /// double.MinValue there.
        /// </summary>
        [SchemaNumberValue(
            true,
            0,
            Double.MaxValue,
            0.01,
            false
        )]
        public decimal? quantity { get; set; }
        
        /// <summary>
        /// tax_amount, total_amount and unit_price pass double.MinValue as their lower bound, a
        /// value no decimal can fall below. This differs from PaymentLine, which passes 0 for its
        /// amounts.
        /// </summary>
        [SchemaNumberValue(
            false,
            double.MinValue,
            Double.MaxValue,
            0.01,
            false
        )]
        public decimal? tax_amount { get; set; }

        /// <summary>
        /// Holds the same 31 codes in the same order as PaymentLine's list. Adding a code means
        /// editing this attribute and the TaxRateId class below, plus PaymentLine's attribute and
        /// class if the code should apply there too.
        /// </summary>
        [SchemaEnumValue(
            false,
            "GST_PST_SK",
            "GST_PST_SK_1",
            "GST_PST_BC",
            "GST_PST_BC_1",
            "GST_PST_BC_2",
            "GST_PST_BC_3",
            "GST_PST_BC_4",
            "GST_PST_MB",
            "GST_PST_MB_1",
            "GST_QST",
            "HST_NB",
            "HST_NL",
            "HST_ON",
            "HST_PE",
            "HST_NS",
            "GST",
            "HST_NB_NL_NS_ON_PE",
            "HST_NB_NL_ON",
            "PST_SK",
            "PST_SK_1",
            "PST_BC",
            "PST_BC_1",
            "PST_BC_2",
            "PST_BC_3",
            "PST_BC_4",
            "PST_MB",
            "PST_MB_1",
            "QST",
            "ZERO",
            "EXEMPT",
            "NO_TAX"
            )
        ]
        public string tax_rate_id { get; set; }
        
        /// <summary>
        /// total_amount is the only field on this line whose last argument is true. The invoice and
        /// credit note totals also pass true there, while the other line amounts pass false.
        /// </summary>
        [SchemaNumberValue(
            true,
            double.MinValue,
            Double.MaxValue,
            0.01,
            true
            )
        ]
        public decimal? total_amount { get; set; }
        
        [SchemaValue(false)]
        public bool? trade_of_asset { get; set; }

        /// <summary>
        /// unit_price passes 0.0000000001, ten decimal places, where every other number on this
        /// line passes 0.01.
        /// </summary>
        [SchemaNumberValue(
            true,
            double.MinValue,
            Double.MaxValue,
            0.0000000001,
            false)]
        public decimal? unit_price { get; set; }

        /// <summary>
        /// Each constant's value equals its name, mirroring the tax_rate_id attribute list above
        /// one for one.
        /// </summary>
        public class TaxRateId
        {
            public const string GST_PST_SK = "GST_PST_SK";
            public const string GST_PST_SK_1 = "GST_PST_SK_1";
            public const string GST_PST_BC = "GST_PST_BC";
            public const string GST_PST_BC_1 = "GST_PST_BC_1";
            public const string GST_PST_BC_2 = "GST_PST_BC_2";
            public const string GST_PST_BC_3 = "GST_PST_BC_3";
            public const string GST_PST_BC_4 = "GST_PST_BC_4";
            public const string GST_PST_MB = "GST_PST_MB";
            public const string GST_PST_MB_1 = "GST_PST_MB_1";
            public const string GST_QST = "GST_QST";
            public const string HST_NB = "HST_NB";
            public const string HST_NL = "HST_NL";
            public const string HST_ON = "HST_ON";
            public const string HST_PE = "HST_PE";
            public const string HST_NS = "HST_NS";
            public const string GST = "GST";
            public const string HST_NB_NL_NS_ON_PE = "HST_NB_NL_NS_ON_PE";
            public const string HST_NB_NL_ON = "HST_NB_NL_ON";
            public const string PST_SK = "PST_SK";
            public const string PST_SK_1 = "PST_SK_1";
            public const string PST_BC = "PST_BC";
            public const string PST_BC_1 = "PST_BC_1";
            public const string PST_BC_2 = "PST_BC_2";
            public const string PST_BC_3 = "PST_BC_3";
            public const string PST_BC_4 = "PST_BC_4";
            public const string PST_MB = "PST_MB";
            public const string PST_MB_1 = "PST_MB_1";
            public const string QST = "QST";
            public const string ZERO = "ZERO";
            public const string EXEMPT = "EXEMPT";
            public const string NO_TAX = "NO_TAX";
        }
    }
}
