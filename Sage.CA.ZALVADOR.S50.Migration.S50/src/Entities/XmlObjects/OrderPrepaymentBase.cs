/*
 * Maps a sales or purchase order prepayment record onto XML attributes, with two thin subclasses
 * that only supply the root element name. MapRecord copies order, contact, payment and journal
 * details from an S50OrderPrepaymentBase. It also clears the bank account for credit card
 * payments, reverses the sign of the total and flags multi-currency from the exchange rate.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using System;
using System.Xml.Serialization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
    /// <summary>
    /// The base has an empty root name; SalesOrderPrepayment and PurchaseOrderPrepayment below
    /// declare the names actually used.
    /// </summary>
    [XmlRoot("")]
    public class OrderPrepaymentBase : S50XMLBase
    {
        [XmlAttribute]
        public int OrderId { get; set; }

        [XmlAttribute]
        public DateTime Date { get; set; }

        [XmlAttribute]
        public int VendorCustomerId { get; set; }

        [XmlAttribute]
        public S50InvoicePaymentType PaymentMethod { get; set; }

        [XmlAttribute]
        public string OrderNo { get; set; }

        [XmlAttribute]
        public string PrepaymentNo { get; set; }

        [XmlAttribute]
        public string PaymentMethodReference { get; set; }

        [XmlAttribute]
        public string BankAccountNo { get; set; }

        [XmlAttribute]
        public decimal PrepaymentAmount { get; set; }

        [XmlAttribute]
        public int JournalId { get; set; }

        #region Additional Fields

        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }

        #endregion

        public override void MapRecord(IRecord record)
        {
            var prepayment = record as S50OrderPrepaymentBase;
            if (prepayment == null)
                return;
            this.OrderId = prepayment.OrderId;
            this.Date = prepayment.Date;
            this.VendorCustomerId = prepayment.VenCustId;
            this.PaymentMethod = prepayment.PaymentTypeEnum;
            this.OrderNo = prepayment.OrderNo;
            this.PrepaymentNo = prepayment.PrepaymentNo;
            this.PaymentMethodReference = prepayment.PaymentMethodReference;
            this.BankAccountNo = prepayment.BankAccountNo.ToString();
            // Credit card prepayments carry no bank account, and setting it to null makes
            // XmlSerializer omit the attribute.
            if (prepayment.PaymentTypeEnum == S50InvoicePaymentType.CREDITCARD)
            {
                this.BankAccountNo = null;
            }
            // The sign is reversed, so a stored total of -150 is written as 150, and 150 is
            // written as -150.
            this.PrepaymentAmount = -prepayment.TotalAmount;
            this.JournalId = prepayment.JournalId;
            // Only a rate other than 0 and 1 marks multi-currency: 1.35 gives true, while 1 or 0
            // gives false.
            UseMultiCurrency = ((prepayment.ExchangeRate != 0) && (prepayment.ExchangeRate != 1));

        }
    }

    [XmlRoot("SalesOrderPrepayment")]
    public class SalesOrderPrepayment : OrderPrepaymentBase
    {
    }

    [XmlRoot("PurchaseOrderPrepayment")]
    public class PurchaseOrderPrepayment : OrderPrepaymentBase
    {
    }
}
