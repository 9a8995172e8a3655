/*
 * Describes one line of a payment as a property bag whose attributes attach a rule to each value:
 * string patterns, numeric bounds and a fixed list of tax rate codes. No behaviour lives here. The
 * nested TaxRateId class gives code a named constant for every code the tax_rate_id attribute
 * accepts, so the two lists must be edited together.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities
{
    [SchemaObject]
    public partial class PaymentLine : TargetEntityBase, ITargetEntity
    {
        /// <summary>
        /// The lookahead at \A succeeds only when the text, up to any line break, contains none of
        /// the following: an entity such as &amp;amp;, a '&lt;', braces, &amp;#, a double quote
        /// followed by a semicolon, eval(, or the encoded forms %3C, &amp;lt, u003c and \x3c. From
        /// the first (?i) on, the alternatives match in any letter case.
        /// </summary>
        [SchemaStringValue(
            false,
            0,
            50,
            @"\A(?!(.*)(&[a-zA-Z0-9]+;|<|(?i)%3C|\{|\}|(?i)&lt|&#|(?i)u003c|\"";|eval\(|\wedirect\s3|\\(?i)x3c)(.*))")
        ]
        public string details { get; set; }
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
        /// The property is decimal? but the upper bound is Double.MaxValue, about 1.8e308, far
        /// above decimal's maximum of about 7.9e28. No decimal can reach that bound. tax_amount and
        /// total_amount pass the same 0 and Double.MaxValue pair.
        /// </summary>
        [SchemaNumberValue(
            true,
            0,
            Double.MaxValue,
            0.01,
            false
        )]
        public decimal? net_amount { get; set; }

        [SchemaNumberValue(
            false,
            0,
            Double.MaxValue,
            0.01,
            false
        )]
        public decimal? tax_amount { get; set; }

        /// <summary>
        /// Lists the 31 accepted tax rate codes, the same strings in the same order as the
        /// constants in TaxRateId below.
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
        [SchemaNumberValue(
            true,
            0,
            Double.MaxValue,
            0.01,
            false
            )
        ]
        public decimal? total_amount { get; set; }
        [SchemaValue(false)]
        public bool? trade_of_asset { get; set; }

        /// <summary>
        /// Each constant's value equals its own name, so TaxRateId.HST_ON yields "HST_ON". This
        /// lets callers set tax_rate_id without a string literal that could drift from the
        /// attribute list.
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
