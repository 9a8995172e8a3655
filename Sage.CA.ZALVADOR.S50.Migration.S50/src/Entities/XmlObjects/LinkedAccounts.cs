/*
 * Maps a record of default linked ledger accounts onto string attributes of a LinkedAccount XML
 * element. MapRecord reads an S50LinkedAccount and converts each account value to its string form.
 * The accounts cover bank, receivable, payable, freight, prepayment, revenue, retained earnings,
 * duty, online payment and gain or loss.
 */
using System;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    /// <summary>
    /// The XML element is named LinkedAccount in the singular, while the class is named
    /// LinkedAccounts.
    /// </summary>
    [XmlRoot("LinkedAccount")]
    public class LinkedAccounts : S50XMLBase
    {
        [XmlAttribute]
        public String DefaultVendorBankAccount { get; set; }

        [XmlAttribute]
        public String DefaultCustomerBankAccount { get; set; }

        [XmlAttribute]
        public String DefaultAccountReceivable { get; set; }
        [XmlAttribute]
        public String DefaultAccountPayable { get; set; }

        [XmlAttribute]
        public String DefaultFreightRevenue { get; set; }

        [XmlAttribute]
        public String DefaultFreightExpense { get; set; }
        [XmlAttribute]
        public String DefaultReceivableDepositsAndPrepaid { get; set; }
        [XmlAttribute]
        public String DefaultPayablePrepaymentAndPrepaid { get; set; }
        [XmlAttribute]
        public String DefaultSalesRevenue { get; set; }
        [XmlAttribute]
        public String DefaultRetainedEarnings { get; set; }
        [XmlAttribute]
        public String DefaultPurchaseDutyAccount { get; set; }
        [XmlAttribute]
        public String OnlinePaymentReceivable { get; set; }
        [XmlAttribute]
        public String OnlinePaymentFee { get; set; }
        [XmlAttribute]
        public String DeliveryOrderGainLossAccount { get; set; }
        [XmlAttribute]
        public String GoodsReceivedNoteGainLossAccount { get; set; }


        /// <summary>
        /// A record of any other type leaves all properties unchanged. Unlike
        /// Contact.DefaultAccountNo, no value is filtered or skipped here: every account is
        /// converted with ToString, whatever its value.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            var accounts = record as S50LinkedAccount;
            if (accounts == null)
                return;
            this.DefaultCustomerBankAccount = accounts.DefaultCustomerBankAccount.ToString();
            this.DefaultVendorBankAccount = accounts.DefaultVendorBankAccount.ToString();
            this.DefaultAccountReceivable = accounts.DefaultAccountReceivable.ToString();
            this.DefaultAccountPayable = accounts.DefaultAccountPayable.ToString();
            this.DefaultFreightRevenue = accounts.DefaultFreightRevenue.ToString();
            // The source property DefaultFrieghtExpense feeds the DefaultFreightExpense attribute.
            this.DefaultFreightExpense = accounts.DefaultFrieghtExpense.ToString();
            this.DefaultReceivableDepositsAndPrepaid = accounts.DefaultReceivableDepositsAndPrepaid.ToString();
            this.DefaultPayablePrepaymentAndPrepaid = accounts.DefaultPayablePrepaymentAndPrepaid.ToString();
            this.DefaultSalesRevenue = accounts.DefaultSalesRevenue.ToString();
            this.DefaultRetainedEarnings = accounts.DefaultRetainedEarnings.ToString();
            this.DefaultPurchaseDutyAccount = accounts.DefaultPurchaseDutyAccount.ToString();
            this.OnlinePaymentReceivable = accounts.OnlinePaymentReceivable.ToString();
            this.OnlinePaymentFee = accounts.OnlinePaymentFee.ToString();
            this.DeliveryOrderGainLossAccount = accounts.DeliveryOrderGainLossAccount.ToString();
            this.GoodsReceivedNoteGainLossAccount = accounts.GoodsReceivedNoteGainLossAccount.ToString();
        }
    }
}
