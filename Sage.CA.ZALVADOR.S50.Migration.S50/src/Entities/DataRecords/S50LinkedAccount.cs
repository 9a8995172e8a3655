namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a linked account object. This is a single record that stores
    /// default account.
    /// </summary>
    public class S50LinkedAccount : IRecord 
    {
        /// <summary>
        /// Gets or sets the default vendor bank account
        /// </summary>
        [Field("lAcNcashV")]
        public long DefaultVendorBankAccount { get; set; }
        
        /// <summary>
        /// Gets or sets the default customer bank account 
        /// </summary>
        [Field("lAcNcashC")]
        public long DefaultCustomerBankAccount { get; set; }
        
        /// <summary>
        /// Gets or sets the default account receivable 
        /// </summary>
        [Field("lAcNaccRec")]
        public long DefaultAccountReceivable { get; set; }
        
        /// <summary>
        /// Gets or sets the default account payable 
        /// </summary>
        [Field("lAcNaccPay")]
        public long DefaultAccountPayable { get; set; }
        
        /// <summary>
        /// Gets or sets the default receivable deposit and prepaid
        /// </summary>
        [Field("tAcNPrePay")]
        public long DefaultReceivableDepositsAndPrepaid { get; set; }
        
        /// <summary>
        /// Gets or sets the default payable prepayment and prepaid 
        /// </summary>
        [Field("tAcNPrePyP")]
        public long DefaultPayablePrepaymentAndPrepaid { get; set; }
        
        /// <summary>
        /// Gets or sets the default freight revenue 
        /// </summary>
        [Field("lAcNFrRev")]
        public long DefaultFreightRevenue { get; set; }
        
        /// <summary>
        /// Gets or sets the default freight expense 
        /// </summary>
        [Field("lAcNFrExp")]
        public long DefaultFrieghtExpense { get; set; }
        
        /// <summary>
        /// Gets or sets the default bank charges as an expense 
        /// </summary>
        [Field("lAcNBnkChg")]
        public long DefaultBankCharges { get; set; }
        
        /// <summary>
        /// Gets or sets the default bank interest as an income 
        /// </summary>
        [Field("lAcNBnkInt")]
        public long DefaultBankIntereset { get; set; }
        
        /// <summary>
        /// Gets or sets the default currency exchange gain/loss 
        /// </summary>
        [Field("lAcNActCon")]
        public long DefaultCurrencyExchange { get; set; }
        
        /// <summary>
        /// Gets or sets the default purchase discount
        /// </summary>
        [Field("lAcNpurDis")]
        public long DefaultPurchaseDiscount { get; set; }
        
        /// <summary>
        /// Gets or sets the default sales revenue
        /// </summary>
        [Field("lAcNdefRev")]
        public long DefaultSalesRevenue { get; set; }
        
        /// <summary>
        /// Gets or sets the default sales discount
        /// </summary>
        [Field("lAcNsalDis")]
        public long DefaultSalesDiscount { get; set; }
        
        /// <summary>
        /// Gets or sets the default adjustment/write off
        /// </summary>
        [Field("lAcNinvAdj")]
        public long DefaultAdjustmentWriteOff { get; set; }
        
        /// <summary>
        /// Gets or sets the default retained earnings account
        /// </summary>
        [Field("lAcNretErn")]
        public long DefaultRetainedEarnings { get; set; }
        
        /// <summary>
        /// Gets or sets the default purchase duty account
        /// </summary>
        [Field("lAcNTkDuty")]
        public long DefaultPurchaseDutyAccount { get; set; }
        
        /// <summary>
        /// Gets or sets the default online payment receivable account
        /// </summary>
        [Field("lAcNOPyRec")]
        public long OnlinePaymentReceivable { get; set; }
        
        /// <summary>
        /// Gets or sets the default online payment fee account
        /// </summary>
        [Field("lAcNOPyFee")]
        public long OnlinePaymentFee { get; set; }
        
        /// <summary>
        /// Gets or sets the delivery order gain/loss account
        /// </summary>
        [Field("lAcGLwInv")]
        public long DeliveryOrderGainLossAccount { get; set; }
        
        /// <summary>
        /// Gets or sets the goods received note gain/loss account
        /// </summary>
        [Field("lAcNPurGL")]
        public long GoodsReceivedNoteGainLossAccount { get; set; }

        /// <summary>
        /// Returns the default linked account query
        /// </summary>
        /// <returns>Query for single linked account</returns>
        public Query GetDefaultQuery()
        {
            // The query is expected to return one row that holds every default account, so each
            // property is a single account number.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELCT_LINKED_ACCOUNTS") };
        }
    }
}
