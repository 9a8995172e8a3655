/*
 * Declares the columns shared by invoice line rows, with concrete subclasses supplying the query.
 * TaxCodeId and TaxRevision locate the line's tax in the company tax list.
 * TaxAmountIncludedInPrice is filled in afterwards by
 * Sage50Helper.UpdateTaxIncludedInPricePerLine.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public abstract class S50InvoiceLineItem : IRecord
    {
        public abstract Query GetDefaultQuery();
        /// <summary>
        /// Virtual, as is BuyingSellingRelationship, so a subclass can override it.
        /// </summary>
        [Field("lITRecId")]
        public virtual int lITRecId { get; set; }
        /// <summary>
        /// UpdateTaxIncludedInPricePerLine matches tax detail rows to a line by this number alone.
        /// Two lines with the same number would each pick up the other's rows.
        /// </summary>
        [Field("nLineNum")]
        public int LineNo { get; set; }
        [Field("sItem")]
        public string ItemCode { get; set; }
        [Field("sDesc")]
        public string ItemDesc { get; set; }
        [Field("lInventId")]
        public int InventoryId { get; set; }
        [Field("bDelInv")]
        public bool DeletedInventory { get; set; }
        [Field("AccountNo")]
        public long AccountNo { get; set; }
        [Field("dQty")]
        public decimal Qty { get; set; }
        [Field("dSellRel")]
        public virtual decimal BuyingSellingRelationship { get; set; }
        [Field("dPrice")]
        public decimal Price { get; set; }
        [Field("dBasePrice")]
        public decimal BasePrice { get; set; }
        [Field("dAmtInclTx")]
        public decimal Amount { get; set; }
        [Field("dInvAmt")]
        public decimal InventoryAmount { get; set; }
        [Field("dCost")]
        public decimal Cost { get; set; }
        [Field("bService")]
        public bool IsServiceItem { get; set; }
        [Field("lTaxCode")]
        public int TaxCodeId { get; set; }
        [Field("dTaxAmt")]
        public decimal TaxAmount { get; set; }

        [Field("lTaxRev")]
        public int TaxRevision { get; set; }

        [Field("bFreight")]
        public bool IsFreight { get; set; }
        [Field("dRev")]
        public decimal Revenue { get; set; }
        [Field("dDutyAmt")]
        public decimal DutyAmount { get; set; }
        [Field("nTransFrom")]
        public int TransFrom { get; set; }

        /// <summary>
        /// Not bound to a column. It starts at 0 and only grows, as each included-in-price tax
        /// share for the line is added to it.
        /// </summary>
        public decimal TaxAmountIncludedInPrice { get; set; }
    }
}
