using System;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper
{
    /// <summary>
    /// This class define the properties and functions that are used for BelviVan tax adjustment line.
    /// </summary>
    public class BelviVanTaxAdjustmentLine
    {
        /// <summary>
        /// Tax type of the adjustment line: ZERO, EXEMPT, NO_TAX, GST, PST, HST, QST or GST_HST.
        /// </summary>
        public Helper.BelviVanTax.TaxType TaxType { get; set; }

        /// <summary>
        /// BelviVan default tax code, for example
        /// ZERO, EXEMPT, NO_TAX, GST_PST_SK, PST_SK, GST_PST_BC, PST_BC, GST_PST_MB, PST_MB,
        /// GST_QST, QST, HST_NB, HST_NL, HST_ON, HST_PE, GST, HST_NS, HST_NB_NL_NS_ON_PE, HST_NB_NL_ON.
        /// </summary>
        public string TaxCode { get; set; }

        /// <summary>
        /// Total tax amount of tax details.
        /// </summary>
        public decimal TotalTaxAmount { get; set; }

        /// <summary>
        /// Control Account Id.
        /// </summary>
        public string LedgerAccountId { get; set; }

        /// <summary>
        /// Gets the TaxType as String.
        /// </summary>
        public string TaxTypeStr => Helper.BelviVanTax.GetTaxTypeString(TaxType);
    }
}
