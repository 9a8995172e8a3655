using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Base Order Prepayment object
    /// </summary>
    public abstract class S50OrderPrepaymentBase : IRecord
    {
        /// <summary>
        /// Gets or sets the sales order number
        /// </summary>
        public abstract string OrderNo { get; set; }

        /// <summary>
        /// Gets or sets the order id
        /// </summary>
        [Field("lOrderId")]
        public int OrderId { get; set; }
        
        /// <summary>
        /// Gets or sets the order date
        /// </summary>
        [Field("dtDate")]
        public DateTime Date { get; set; }
        
        /// <summary>
        /// Gets or sets the vendor or customer id
        /// </summary>
        [Field("lVenCusId")]
        public int VenCustId { get; set; }
        
        /// <summary>
        /// Gets or sets the payment type
        /// </summary>
        [Field("nPdType")]
        public int PaymentType { get; set; }
        
        /// <summary>
        /// Gets the payment type enum value
        /// </summary>
        public S50InvoicePaymentType PaymentTypeEnum 
        {
            // Types 1 to 3, 10000 and 10001 are returned as they are; any other value falls back
            // to CREDITCARD.
            get 
            {
                int payType = PaymentType;
                // Type 0 is not in this range, so a stored 0 becomes CREDITCARD here rather than
                // PAY_LATER; a stored 5 also becomes CREDITCARD.
                if ((payType > 0 && payType < 4) || payType == (int)S50InvoicePaymentType.DIRECTDEPOSIT || payType == (int)S50InvoicePaymentType.ONLINEPAYMENT)
                {
                    return (S50InvoicePaymentType)PaymentType;
                }

                return S50InvoicePaymentType.CREDITCARD;
            }
        }

        /// <summary>
        /// Gets or sets the exchange rate
        /// </summary>
        [Field("dExchRate")]
        public decimal ExchangeRate { get; set; }
        
        /// <summary>
        /// Gets or sets the prepayment number
        /// </summary>
        [Field("sSource")]
        public string PrepaymentNo { get; set; }

        /// <summary>
        /// Gets or sets the payment method reference
        /// </summary>
        [Field("sRef")]
        public string PaymentMethodReference { get; set; }

        /// <summary>
        /// Gets or sets the total amount
        /// </summary>
        [Field("TotalAmount")]
        public decimal TotalAmount { get; set; }

        /// <summary>
        /// Gets or sets the journal id
        /// </summary>
        [Field("lPaidJor")]
        public virtual int JournalId { get; set; }

        /// <summary>
        /// Gets or sets the bank account no
        /// </summary>
        [Field("lAcctNum")]
        public long BankAccountNo { get; set; }

        /// <summary>
        /// Gets the default query
        /// </summary>
        /// <returns>Query object to be used with order prepayment</returns>
        public abstract Query GetDefaultQuery();
    }

    /// <summary>
    /// Sales Order Prepayment object
    /// </summary>
    public class S50SalesOrderPrepayment : S50OrderPrepaymentBase
    {
        /// <summary>
        /// Gets or sets the sales order number
        /// </summary>        
        [Field("sSONum")]
        public override string OrderNo { get; set; }
        
        /// <summary>
        /// Gets the default query to use sales order prepayment
        /// </summary>
        /// <returns>Query object to be used with sales prepayment</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the sales order prepayments read to the fiscal date
            // range.
            return new Query 
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_SALES_ORDER_PREPAYMENT"),
                Filter = new System.Collections.Generic.List<QueryFilter>() { Utility.GetFiscalDateFilter() }
            };
        }
    }

    /// <summary>
    /// Purchase Order Prepayment object
    /// </summary>
    public class S50PurchaseOrderPrepayment : S50OrderPrepaymentBase
    {
        /// <summary>
        /// Gets or sets the purchase order number
        /// </summary>
        [Field("sPONum")]
        public override string OrderNo { get; set; }
        
        /// <summary>
        /// Gets the default query to use purchase order prepayment
        /// </summary>
        /// <returns>Query object to be used with purchase prepayment</returns>
        public override Query GetDefaultQuery()
        {
            // The fiscal date filter limits the purchase order prepayments read to the fiscal date
            // range.
            return new Query 
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PURCHASE_ORDER_PREPAYMENT"),
                Filter = new System.Collections.Generic.List<QueryFilter>() { Utility.GetFiscalDateFilter() }
            };
        }
    }
}
