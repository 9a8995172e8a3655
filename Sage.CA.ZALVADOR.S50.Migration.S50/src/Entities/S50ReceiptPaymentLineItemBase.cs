/*
 * Represents one detail line of a customer receipt or a vendor payment, carrying both header and
 * detail transaction types. RecordType picks the decoder: "S50RECEIPT" rows turn their numeric
 * types into names through GetCustomerTranType, and "S50PAYMENT" rows through GetVendorTranType.
 * The type supplies no default query.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Helper;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50ReceiptPaymentLineItemBase : IRecord
    {
        [Field("lID")]
        public int TransId { get; set; }
        [Field("TransDtId")]
        public int TransDtId { get; set; }
        [Field("VenCusId")]
        public int VendCustId { get; set; }
        [Field("dAmount")]
        public decimal Amount { get; set; }
        [Field("dAmtOwg")]
        public decimal AmountOwg { get; set; }
        [Field("HeaderTranType")]
        public int HeaderTranType { get; set; }

        /// <summary>
        /// The match on RecordType is exact and case-sensitive. Any other value, including null,
        /// yields null rather than "UNKNOWN".
        /// </summary>
        public virtual string HeaderTranTypeEnum
        {
            get
            {
                switch (RecordType)
                {
                    case "S50RECEIPT":
                        return Sage50Helper.GetCustomerTranType(HeaderTranType);
                    case "S50PAYMENT":
                        return Sage50Helper.GetVendorTranType(HeaderTranType);
                    default:
                        return null;
                }
            }
        }
        [Field("dPreTaxAmt")]
        public decimal PreTaxAmount { get; set; }

        /// <summary>
        /// True only when the header type equals the customer INVOICE code and PreTaxAmount is
        /// exactly 0. RecordType is not checked, so vendor rows are compared against the customer
        /// code too.
        /// </summary>
        public bool IsHeaderCreditNote
        {
            get { return (HeaderTranType == (int)S50CustomerTranType.INVOICE) && (PreTaxAmount == 0); }
        }

        [Field("DetailTranType")]
        public int DetailTranType { get; set; }

        /// <summary>
        /// Decodes DetailTranType by the same RecordType rule as HeaderTranTypeEnum.
        /// </summary>
        public virtual string DetailTranTypeEnum
        {
            get
            {
                switch (RecordType)
                {
                    case "S50RECEIPT":
                        return Sage50Helper.GetCustomerTranType(DetailTranType);
                    case "S50PAYMENT":
                        return Sage50Helper.GetVendorTranType(DetailTranType);
                    default:
                        return null;
                }
            }
        }
        [Field("sSource")]
        public string InvoiceNo { get; set; }
        [Field("ReceiptPaymentSource")]
        public string ReceiptPaymentSource { get; set; }
        [Field("lChqId")]
        public int ChqId { get; set; }
        [Field("sCurrCode")]
        public string CurrencyCode { get; set; }
        [Field("lBnkAcctId")]
        public string AccountNo { get; set; }
        [Field("RecordType")]
        public string RecordType { get; set; }
        [Field("lJECashId")]
        public int IsCashBasisJEId { get; set; }

        /// <summary>
        /// Returns null, so this type names no SQL of its own.
        /// </summary>
        public Query GetDefaultQuery()
        {
            return null;
        }
    }
}
