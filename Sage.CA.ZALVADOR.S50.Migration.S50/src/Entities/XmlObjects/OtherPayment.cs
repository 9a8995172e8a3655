using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects
{
	/// <summary>
	/// Entity Name: Other Payment
	/// </summary>
    [XmlRoot("OtherPayment")]
	public class OtherPayment : S50XMLBase
	{
		/// <summary>
		/// Gets or sets the Id.
		/// </summary>
		[XmlAttribute]
		public int Id { get; set; }

		/// <summary>
		/// Gets or sets the JournalId.
		/// </summary>
		[XmlAttribute]
		public int JournalId { get; set; }

		/// <summary>
		/// Gets or sets the Date.
		/// </summary>
		[XmlAttribute]
		public DateTime Date { get; set; }

		/// <summary>
		/// Gets or sets the VendorCustomerId.
		/// </summary>
		[XmlAttribute]
		public int VendorCustomerId { get; set; }

		/// <summary>
		/// Gets or sets the VendorCustomerName.
		/// </summary>
		[XmlAttribute]
		public string VendorCustomerName { get; set; }

		/// <summary>
		/// Gets or sets the PaymentMethod.
		/// </summary>
		[XmlAttribute]
		public S50PaymentMethod PaymentMethod { get; set; }

        /// <summary>
        /// Gets or sets the PaymentNo.
        /// </summary>
        [XmlAttribute]
        public string PaymentNo { get; set; }

	    /// <summary>
		/// Gets or sets the BankAccountNo.
		/// </summary>
		[XmlAttribute]
		public string BankAccountNo { get; set; }

        /// <summary>
        /// Gets or sets the Amount.
        /// </summary>
        [XmlAttribute]
        public decimal Amount { get; set; }

        /// <summary>
        /// Gets or sets the PaymentMethodReference.
        /// </summary>
        [XmlAttribute]
        public string PaymentMethodReference { get; set; }

        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }

        [XmlAttribute]
        public bool IsCashBasisAccounting { get; set; }

        public List<OtherPaymentLineItem> LineItems { get; set; }

        public TaxLookupInfo TaxLookupInfo { get; set; }


		/// <summary>
		/// Maps the record.
		/// </summary>
		/// <param name="record">The record.</param>
		public override void MapRecord(IRecord record)
		{
			// Maps the payment header, its line items and tax lookup; any other record type leaves
			// the object unchanged.
			var s50OtherPayment = record as S50OtherPayment;

			// skip processing  if record is not of the expected type
			if (s50OtherPayment == null)
			{
				return;
			}

			Id = s50OtherPayment.Id;
			JournalId = s50OtherPayment.JournalId;
			Date = s50OtherPayment.Date;
		    VendorCustomerId = s50OtherPayment.VenCustId;
			VendorCustomerName = s50OtherPayment.VenCustName;
			PaymentMethod = s50OtherPayment.PaymentMethodEnum;
            PaymentMethodReference = s50OtherPayment.PaymentMethodReference;
            PaymentNo = s50OtherPayment.PaymentNo;
		    // The bank account number is stored as text, e.g. 1060 becomes "1060".
		    BankAccountNo = s50OtherPayment.BankAccountNo.ToString();
            Amount = s50OtherPayment.Amount;
		    UseMultiCurrency = s50OtherPayment.UseMultiCurrency;
		    IsCashBasisAccounting = s50OtherPayment.IsCashBasisAccounting;

            // A nonzero cheque id replaces the reference set above with its string form.
            if (s50OtherPayment.ChequeID != 0)
            {
                PaymentMethodReference = s50OtherPayment.PaymentMethodReference.ToString();
            }

            // With no line items, LineItems stays null rather than becoming an empty list.
            if (s50OtherPayment.LineItems != null &&
                s50OtherPayment.LineItems.Count() > 0)
            {
                LineItems = new List<OtherPaymentLineItem>();

                foreach (var line in s50OtherPayment.LineItems)
                {
                    var otherPaymentLine = new OtherPaymentLineItem();
                    otherPaymentLine.MapRecord(line);
                    LineItems.Add(otherPaymentLine);
                }
            }

		    if (s50OtherPayment.TaxLookupInfo != null)
		    {
		        // TaxEntryDate is set from the payment date before MapRecord runs, so the mapping
		        // step can use it.
		        TaxLookupInfo = new TaxLookupInfo
		        {
		            TaxEntryDate = Date
		        };

		        TaxLookupInfo.MapRecord(s50OtherPayment.TaxLookupInfo);
            }
        }

        public override string GetIdentifiableInfo()
        {
            // The resource string takes date, journal id, vendor or customer name and payment
            // number, in that order.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_OtherPayment"), Date.ToShortDateString(), JournalId, VendorCustomerName, PaymentNo);
        }
	}

    /// <summary>
    /// Maps the S50 OtherPayment line items into an OtherPayment XML Fragment
    /// </summary>
    [XmlType("OtherPaymentItem")]
    public class OtherPaymentLineItem : InvoiceLineItemBase
    {
    }
    [XmlRoot("PurchasePayment")]
    public class PurchasePayment : ReceiptPaymentBase
    {
        public override string GetIdentifiableInfo()
        {
            // Arguments are date, journal id, vendor name and receipt or payment number, in that
            // order.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_PurchasePayment"), Date.ToShortDateString(), JournalId, VendorCustomerName, ReceiptPaymentNo);
        }
    }
    /// <summary>
    /// Entity Name: Project
    /// </summary>
    [XmlRoot("Project")]
    public class Project : S50XMLBase
    {
        /// <summary>
        /// Gets or sets the ProjectID
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the name of the PROJECT1
        /// </summary>
        [XmlAttribute]
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the name of the PROJECT1_ALT
        /// </summary>
        [XmlAttribute]
        public string NameAlt { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTDATE
        /// </summary>
        [XmlAttribute]
        public DateTime StartDate { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGREVENUEBALANCE
        /// </summary>
        [XmlAttribute]
        public double StartingRevenueBalance { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGEXPENSEBALANCE
        /// </summary>
        [XmlAttribute]
        public double StartingExpenseBalance { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGREVENUEBALANCE_LY
        /// </summary>
        [XmlAttribute]
        public double StartingRevenueBalanceLY { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGEXPENSEBALANCE_LY
        /// </summary>
        [XmlAttribute]
        public double StartingExpenseBalanceLY { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGREVENUEBALANCE_NY
        /// </summary>
        [XmlAttribute]
        public double StartingRevenueBalanceNY { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STARTINGEXPENSEBALANCE_NY
        /// </summary>
        [XmlAttribute]
        public double StartingExpenseBalanceNY { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_BUDGETEDREVENUE
        /// </summary>
        [XmlAttribute]
        public double BudgetedRevenue { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_BUDGETEDEXPENSE
        /// </summary>
        [XmlAttribute]
        public double BudgetedExpense { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_BUDGETPROJECT
        /// </summary>
        [XmlAttribute]
        public bool BudgetProject { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_INACTIVE
        /// </summary>
        [XmlAttribute]
        public bool Inactive { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_STATUS
        /// </summary>
        [XmlAttribute]
        public int Status { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_REVENUE
        /// </summary>
        [XmlAttribute]
        public double Revenue { get; set; }

        /// <summary>
        /// Gets or sets PROJECTS_EXPENSE
        /// </summary>
        [XmlAttribute]
        public double Expense { get; set; }

        /// <summary>
        /// Revenue and Expense are never set here and keep their default of zero.
        /// </summary>
        public override void MapRecord(IRecord record)
        {
            var rec = record as S50Project;
            if (rec == null)
            {
                return;
            }

            Id = rec.Id;
            Name = rec.Name;
            NameAlt = rec.NameAlt;
            StartDate = rec.StartDate;
            StartingRevenueBalance = rec.StartingRevenueBalance;
            StartingExpenseBalance = rec.StartingExpenseBalance;
            StartingRevenueBalanceLY = rec.StartingRevenueBalanceLY;
            StartingExpenseBalanceLY = rec.StartingExpenseBalanceLY;
            StartingRevenueBalanceNY = rec.StartingRevenueBalanceNY;
            StartingExpenseBalanceNY = rec.StartingExpenseBalanceNY;
            BudgetedRevenue = rec.BudgetedRevenue;
            BudgetedExpense = rec.BudgetedExpense;
            BudgetProject = rec.BudgetProject;
            Inactive = rec.Inactive;
            Status = rec.Status;
        }
    }
    /// <summary>
    /// Maps the S50 PurchaseInvoiceReceiptNote into Enterprise PurchaseInvoice
    /// </summary>
    [XmlRoot("PurchaseInvoice")]
    public class PurchaseInvoice : InvoiceBase
    {
        public override string GetIdentifiableInfo()
        {
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_PurchaseInvoice"), JournalDate.ToShortDateString(), JournalId, VendorCustomerName, InvoiceNo);
        }
    }

    /// <summary>
    /// Maps the S50 PurchaseInvoiceReceiptNote into Enterprise PurchaseInvoice XML Fragment
    /// </summary>
    [XmlRoot("PurchaseGoodsReceivedNote")]
    public class PurchaseGoodsReceivedNote : InvoiceBase
    {
        public override string GetIdentifiableInfo()
        {
            // Reuses the sales invoice error text, so errors for this note read the same as for a
            // sales invoice.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesInvoice"), JournalDate.ToShortDateString(), JournalId, VendorCustomerName, InvoiceNo);
        }
    }

    /// <summary>
    /// Maps the S50 PurchaseInvoiceLineItems into Enterprise PurchaseInvoice XML Fragment
    /// </summary>
    [XmlType("PurchaseInvoiceLineItem")]
    public class PurchaseInvoiceLineItem : InvoiceLineItemBase
    {
        /// <summary>
        /// Maps the s50 RecordWrapper into a collection of XML serializable entities for migration.
        /// </summary>
        /// <param name="record">The record.</param>
        public override void MapRecord(IRecord record)
        {
            // The base mapping runs first; the quantity set below then overwrites whatever the
            // base assigned.
            base.MapRecord(record);

            var s50PILines = record as S50PurchaseInvoiceLineItem;

            // A nonzero relationship converts the quantity to the other unit, e.g. Qty 3 with
            // relationship 12 gives 36; zero keeps Qty as it is.
            if (s50PILines.BuyingSellingRelationship != 0m)
            {
                Quantity = s50PILines.Qty * s50PILines.BuyingSellingRelationship;
            }
            else
            {
                Quantity = s50PILines.Qty;
            }
        }
    }
    [XmlRoot("SalesReceipt")]
    public class SalesReceipt : ReceiptPaymentBase
    {
        public override string GetIdentifiableInfo()
        {
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesReceipt"), Date.ToShortDateString(), JournalId, VendorCustomerName, ReceiptPaymentNo);
        }
    }
    /// <summary>
    /// Shared by sales receipts and purchase payments; each subclass supplies its own XML root and
    /// error text.
    /// </summary>
    [XmlRoot("")]
    public abstract class ReceiptPaymentBase : S50XMLBase
    {
        [XmlAttribute]
        public int HeaderChqId { get; set; }

        [XmlAttribute]
        public DateTime Date { get; set; }

        [XmlAttribute]
        public int VendorCustomerId { get; set; }

        [XmlAttribute]
        public string VendorCustomerName { get; set; }

        [XmlAttribute]
        public S50ReceiptPaymentPaymentType PaymentMethod { get; set; }

        [XmlAttribute]
        public string ReceiptPaymentNo { get; set; }

        [XmlAttribute]
        public string PaymentMethodReference { get; set; }

        [XmlAttribute]
        public string BankAccountNo { get; set; }

        [XmlAttribute]
        public string CurrencyCode { get; set; }

        [XmlAttribute]
        public decimal Total { get; set; }

        [XmlAttribute]
        public int JournalId { get; set; }

        [XmlAttribute]
        public decimal OnlineFee { get; set; }

        [XmlAttribute]
        public bool UseMultiCurrency { get; set; }

        [XmlAttribute]
        public bool IsCashBasisAccounting { get; set; }

        public List<ReceiptPaymentLineItem> LineItems { get; set; }

        public override void MapRecord(IRecord record)
        {
            var s50ReceiptPayment = record as S50ReceiptPaymentBase;

            // skip processing  if record is not of the expected type
            if (s50ReceiptPayment == null)
            {
                return;
            }

            HeaderChqId = s50ReceiptPayment.ChqId;
            Date = s50ReceiptPayment.Date;
            VendorCustomerId = s50ReceiptPayment.VenCustId;
            VendorCustomerName = s50ReceiptPayment.VenCustName;
            PaymentMethod = s50ReceiptPayment.PaymentTypeEnum;
            ReceiptPaymentNo = s50ReceiptPayment.SourceNo;
            PaymentMethodReference = s50ReceiptPayment.PaymentMethodReference;

            BankAccountNo = s50ReceiptPayment.AccountNo.ToString();

            // Credit card receipts and payments carry no bank account, so the number is cleared
            // after being set.
            if (s50ReceiptPayment.PaymentTypeEnum == S50ReceiptPaymentPaymentType.CREDITCARD)
            {
                BankAccountNo = null;
            }

            CurrencyCode = s50ReceiptPayment.CurrencyCode;
            Total = s50ReceiptPayment.Total;
            JournalId = s50ReceiptPayment.JournalId;
            OnlineFee = s50ReceiptPayment.OnlineFee;

            // An exchange rate of 0 or 1 counts as home currency; any other value marks the entry
            // as multi-currency.
            UseMultiCurrency = s50ReceiptPayment.ExchangeRate != 0m &&
                               s50ReceiptPayment.ExchangeRate != 1m;

            IsCashBasisAccounting = s50ReceiptPayment.IsCashBasisAccounting;

            // With no line items, LineItems stays null rather than becoming an empty list.
            if (s50ReceiptPayment.LineItems != null &&
                s50ReceiptPayment.LineItems.Count() > 0)
            {
                LineItems = new List<ReceiptPaymentLineItem>();

                foreach (var line in s50ReceiptPayment.LineItems)
                {
                    var receiptPaymentLine = new ReceiptPaymentLineItem();
                    receiptPaymentLine.MapRecord(line);
                    LineItems.Add(receiptPaymentLine);
                }
            }
        }
    }

    [XmlType("ReceiptPaymentLineItem")]
    public class ReceiptPaymentLineItem : S50XMLBase
    {
        [XmlAttribute]
        public int TransId { get; set; }

        [XmlAttribute]
        public int TransDetailId { get; set; }

        [XmlAttribute]
        public string InvoiceNo { get; set; }

        [XmlAttribute]
        public string ReceiptPaymentSource { get; set; }

        [XmlAttribute]
        public decimal ReceiptPaymentAmount { get; set; }

        [XmlAttribute]
        public decimal AmountOwg { get; set; }

        [XmlAttribute]
        public int ChqId { get; set; }

        [XmlAttribute]
        public int CustVendId { get; set; }

        [XmlAttribute]
        public string HeaderTransType { get; set; }

        [XmlAttribute]
        public bool IsHeaderCreditNote { get; set; }

        [XmlAttribute]
        public string DetailTransType { get; set; }

        public override void MapRecord(IRecord record)
        {
            var s50ReceiptPaymentLine = record as S50ReceiptPaymentLineItemBase;
            if (s50ReceiptPaymentLine == null)
            {
                return;
            }

            TransId = s50ReceiptPaymentLine.TransId;
            TransDetailId = s50ReceiptPaymentLine.TransDtId;
            InvoiceNo = s50ReceiptPaymentLine.InvoiceNo;
            ReceiptPaymentSource = s50ReceiptPaymentLine.ReceiptPaymentSource;
            //Negate the amount so we get easier value validations.
            //creditcard AP payments : -ve AP, +ve BANK
            //creditcard AR receipts : +ve AR, -ve BANK
            ReceiptPaymentAmount = -s50ReceiptPaymentLine.Amount;
            ChqId = s50ReceiptPaymentLine.ChqId;
            CustVendId = s50ReceiptPaymentLine.VendCustId;
            AmountOwg = s50ReceiptPaymentLine.AmountOwg;
            HeaderTransType = s50ReceiptPaymentLine.HeaderTranTypeEnum;
            IsHeaderCreditNote = s50ReceiptPaymentLine.IsHeaderCreditNote;
            DetailTransType = s50ReceiptPaymentLine.DetailTranTypeEnum;
        }
    }

    [XmlRoot("SalesInvoice")]
    public class SalesInvoice : InvoiceBase
    {
        public override string GetIdentifiableInfo()
        {
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesInvoice"), JournalDate.ToShortDateString(), JournalId, VendorCustomerName, InvoiceNo);
        }
    }

    [XmlRoot("SalesDeliveryOrder")]
    public class SalesDeliveryOrder : InvoiceBase
    {
        public override string GetIdentifiableInfo()
        {
            // Uses the sales invoice error text for delivery orders too.
            return string.Format(ResourceUtil.GetString("ErrorReport_IDInfo_SalesInvoice"), JournalDate.ToShortDateString(), JournalId, VendorCustomerName, InvoiceNo);
        }
    }

    /// <summary>
    /// Maps the S50 SalesInvoiceLineItems into Enterprise SalesInvoice XML Fragment
    /// </summary>
    [XmlType("SalesInvoiceLineItem")]
    public class SalesInvoiceLineItem : InvoiceLineItemBase
	{
        /// <summary>
        /// Maps the s50 RecordWrapper into a collection of XML serializable entities for migration.
        /// </summary>
        /// <param name="record">The record.</param>
        public override void MapRecord(IRecord record)
        {
            base.MapRecord(record);

            var s50SILines = record as S50SalesInvoiceLineItem;

            // A nonzero relationship multiplies the quantity, e.g. Qty 2 with relationship 6 gives
            // 12; zero keeps Qty unchanged.
            if (s50SILines.BuyingSellingRelationship != 0m)
            {
                Quantity = s50SILines.Qty * s50SILines.BuyingSellingRelationship;
            }
            else
            {
                Quantity = s50SILines.Qty;
            }
        }

	}

    /// <summary>
    /// Entity Name: Tax Rate
    /// </summary>
    [XmlRoot("TaxRate")]
    public class TaxRate : ExpBase
    {
        private readonly System.Xml.Linq.XElement _taxRate;

        /// <summary>
        /// Parameterless constructor needed by XmlSerializer; _taxRate stays null on this path.
        /// </summary>
        public TaxRate()
        {
            
        }

        public TaxRate(System.Xml.Linq.XElement taxRate)
        {
            _taxRate = taxRate;
        }

        /// <summary>
        /// Gets or sets the Id
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }

        [XmlAttribute]
        [System.ComponentModel.DefaultValue("")]
        public string TaxCode { get; set; }

        /// <summary>
        /// Gets or sets the Description
        /// </summary>
        [XmlAttribute]
        [System.ComponentModel.DefaultValue("")]
        public string Description { get; set; }

        [XmlAttribute]
        [System.ComponentModel.DefaultValue("")]
        public string Description_FR { get; set; }

        [XmlAttribute]
        [System.ComponentModel.DefaultValue(0)]
        public double Rate { get; set; }

        /// <summary>
        /// Sets the fields and writes one tax code element; out-of-range or format errors become
        /// non-fatal warnings with message 1300 and processing goes on.
        /// </summary>
        public void AddTaxCode(System.Xml.XmlWriter writer, int id, string taxCode,
            string descripton, double rate)
        {
            try
            {
                // Description_FR is not set here and keeps whatever value it already holds.
                Id = id;                
                TaxCode = taxCode;
                Description = descripton;
                Rate = rate;
                // Call the base method to do the work
                ToXml(writer);
            }
            catch (System.ArgumentOutOfRangeException ioore)
            {
                Status.WarnOfError(StatusArea.Preparation, string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(1300), this),
                    ioore, 1300, taxCode, true);

                // Non fatal error, this does not stop processing
            }
            catch (System.FormatException fe)
            {
                Status.WarnOfError(StatusArea.Preparation, string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(1300), this),
                    fe, 1300, taxCode, true);
                // Non fatal error, this does not stop processing
            }
        }
    }
}
