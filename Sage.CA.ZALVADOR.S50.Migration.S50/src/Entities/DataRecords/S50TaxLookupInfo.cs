using System;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represents an object containing the tax detail lines and the tax total for the invoice line items.
    /// </summary>
    public class S50TaxLookupInfo : IRecord
    {
        /// <summary>
        /// Gets or sets the list of tax detail lines that the invoice has.
        /// </summary>
        public IList<S50TaxDetailLineInfo> TaxDetailLines { get; set; }

        /// <summary>
        /// Gets or sets the tax total for the invoice.
        /// </summary>
        public IList<S50TaxTotalInfo> TaxTotal { get; set; }

        /// <summary>
        /// This record has no default query of its own.
        /// </summary>
        /// <returns>Never returns.</returns>
        public Query GetDefaultQuery()
        {
            // This record only groups lists loaded by the detail and total queries, so asking it
            // for a default query always throws.
            throw new NotSupportedException();
        }
    }
    
    /// <summary>
    /// Represents an object containing tax detail info for an invoice.
    /// </summary>
    public class S50TaxDetailLineInfo : IRecord
    {
        /// <summary>
        /// Gets or sets the Id of the line item being retrieved.
        /// </summary>
        [Field("lITRecId")]
        public int ITRecId { get; set; }

        /// <summary>
        /// Gets or sets the id of the line item in the invoice.
        /// </summary>
        [Field("nLineNum")]
        public int LineNum { get; set; }

        /// <summary>
        /// Gets or sets the tax authority Id for this line item.
        /// </summary>
        [Field("lTaxAuth")]
        public int TaxAuthId { get; set; }

        /// <summary>
        /// Gets or sets the tax amount for this tax detail line.
        /// </summary>
        [Field("dTaxAmt")]
        public decimal TaxAmount { get; set; }

        /// <summary>
        /// Gets or sets whether this tax is tax exempt.
        /// </summary>
        [Field("bExempt")]
        public bool TaxExempt { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a tax detail line lookup
        /// </summary>
        /// <returns>Query object with can be used to retrieve invoice tax details.</returns>
        public Query GetDefaultQuery()
        {
            // The rows are matched to line items through ITRecId and LineNum, with one row for
            // each tax authority.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_INVOICE_TAX_LOOKUP_DETAIL") };
        }
    }
    
    /// <summary>
    /// Represents the tax total for the given invoice.
    /// </summary>
    public class S50TaxTotalInfo : IRecord
    {
        /// <summary>
        /// Gets or sets the Id of the line item being retrieved.
        /// </summary>
        [Field("lITRecId")]
        public int ITRecId { get; set; }

        /// <summary>
        /// Gets or sets the tax authority Id for this tax detail line.
        /// </summary>
        [Field("lTaxAuth")]
        public int TaxAuthId { get; set; }

        /// <summary>
        /// Gets or sets the tax total amount for this tax detail line.
        /// </summary>
        [Field("dTaxAmt")]
        public decimal TaxAmount { get; set; }

        /// <summary>
        /// Gets or sets the non-refundable amount for this tax detail line.
        /// </summary>
        [Field("dNonRef")]
        public decimal TaxAmountNonRefundable { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a tax total amount lookup
        /// </summary>
        /// <returns>Query object with can be used to retrieve invoice tax details.</returns>
        public Query GetDefaultQuery()
        {
            // There is one row for each record and tax authority, and the non-refundable share is
            // kept apart from the total tax amount.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_INVOICE_TAX_LOOKUP_TOTAL") };
        }
    }
}
