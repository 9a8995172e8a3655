/*
 * Maps an invoice's per-line tax rows (record id, line number and authority) and its per-authority
 * tax totals (with a non-refundable amount). Both types return null from GetDefaultQuery, so
 * neither names SQL of its own.
 */
using System;


namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50InvoiceTaxDetail : IRecord
    {
        [Field("lITRecId")]
        public int lITRecId { get; set; }
        [Field("nLineNum")]
        public int LineNum { get; set; }
        [Field("lTaxAuth")]
        public int TaxAuth { get; set; }
        [Field("bExempt")]
        public bool Exception { get; set; }
        [Field("dTaxAmt")]
        public decimal TaxAmount { get; set; }
        [Field("lDeptId")]
        public int DepartmentId { get; set; }


        public Query GetDefaultQuery()
        {
            return null;
        }
    }

    /// <summary>
    /// Keyed by record id and authority only; unlike S50InvoiceTaxDetail, it has no line number.
    /// </summary>
    public class S50InvoiceTaxTotal : IRecord
    {
        [Field("lITRecId")]
        public int lITRecId { get; set; }
        [Field("lTaxAuth")]
        public int TaxAuth { get; set; }
        [Field("dTaxAmt")]
        public decimal TaxAmount { get; set; }
        [Field("dNonRef")]
        public decimal TaxAmountNonRef { get; set; }

        public Query GetDefaultQuery()
        {
            return null;
        }
    }
}
