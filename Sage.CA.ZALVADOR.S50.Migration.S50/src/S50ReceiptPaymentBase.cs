/*
 * Shared shape of Sage 50 receipts and payments. Field aliases bind the header columns, line items
 * hang off LineItems, and each subclass provides its own GetDefaultQuery. PaymentTypeEnum turns
 * the raw nPdType value into a known payment type.
 */
using System;
using System.Collections.Generic;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// This is the base receipt class for <see cref="Sage.CA.ZALVADOR.S50.Migration.S50.S50SalesReceipt"/>
    /// </summary>
    /// <remarks>
    /// Note that it also now includes support for <see cref="Sage.CA.ZALVADOR.S50.Migration.S50.S50PurchasePayment"/>
    /// </remarks>
    public abstract class S50ReceiptPaymentBase : IRecord
    {
        [Field("lChqId")]
        public int ChqId { get; set; }

        [Field("dtDate")]
        public DateTime Date { get; set; }

        [Field("lVenCusId")]
        public int VenCustId { get; set; }

        [Field("sName")]
        public string VenCustName { get; set; }

        [Field("nPdType")]
        public int PaymentType { get; set; }

        [Field("dOnlineFee")]
        public decimal OnlineFee { get;set;}

        [Field("dExchRate")]
        public decimal ExchangeRate { get;set;}

        /// <summary>
        /// Only the four listed types pass through unchanged; any other stored value, such as an
        /// unknown code, is reported as CREDITCARD.
        /// </summary>
        public S50ReceiptPaymentPaymentType PaymentTypeEnum
        {
            get
            {
                switch(PaymentType)
                {
                    case (int)S50ReceiptPaymentPaymentType.CREDITCARD:
                    case (int)S50ReceiptPaymentPaymentType.DIRECTDEPOSIT:
                    case (int)S50ReceiptPaymentPaymentType.CHEQUE:
                    case (int)S50ReceiptPaymentPaymentType.ONLINEPAYMENT:
                        return (S50ReceiptPaymentPaymentType)PaymentType;
                    default:
                        return S50ReceiptPaymentPaymentType.CREDITCARD;
                }
            }
        }
        
        [Field("sSource")]
        public string SourceNo { get; set; }
        
        [Field("sChqNum")]
        public string PaymentMethodReference { get; set; }
        
        [Field("lBankAcct")]
        public long AccountNo { get; set; }

        [Field("sCurrCode")]
        public string CurrencyCode { get;set; }
        
        [Field("dAmount")]
        public decimal Total { get; set; }
        
        [Field("lJEntId")]
        public int JournalId { get; set; }
        
        /// <summary>
        /// IsCashBasisAccounting and SortId carry no Field alias, so this class does not bind them
        /// to a query column.
        /// </summary>
        public bool IsCashBasisAccounting { get; set; }
                        
        public int SortId {get;set;}
        
        /// <summary>
        /// S50SalesReceipt and S50PurchasePayment each return their own select with the fiscal date
        /// filter; this base has no default.
        /// </summary>
        public abstract Query GetDefaultQuery();

        /// <summary>
        /// Typed as the base line item, so receipt lines and payment lines share one list type.
        /// </summary>
        public List<S50ReceiptPaymentLineItemBase> LineItems { get; set; }
    }
}
