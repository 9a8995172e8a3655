/*
 * Holds one transaction header as plain auto-properties for XmlSerializer. Id and ExpRef are
 * written as attributes, and every other property is written as a child element with the same
 * name. Every member except Id carries a DefaultValue. XmlSerializer uses it only when writing, to
 * leave out a member whose value equals it; when reading, a missing element just leaves the
 * property at its CLR initial value. Its property names and types match S50TransactionPost one for
 * one, except that ExpRef is serialized here where that class ignores it.
 */
using System;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// XmlSerializer also handles the public members inherited from S50ImpBase, and how they appear
    /// is decided by their declarations there.
    /// </summary>
    public class S50ImpTransactionHeader : S50ImpBase
    {
		#region Properties

		/// <summary>
		/// Id has no DefaultValue, so it is written even when it is 0. If the attribute is absent
		/// on reading, Id stays 0.
		/// </summary>
		[System.Xml.Serialization.XmlAttribute]
		public int Id { get; set; } // Identifier 

        /// <summary>
        /// ExpRef is an XML attribute here, while S50TransactionPost marks its ExpRef XmlIgnore.
        /// This class is therefore where the export reference is actually written and read.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        [System.ComponentModel.DefaultValue("")]
        public string ExpRef { get; set; } // Export reference 

        /// <summary>
        /// A string equal to its declared default is left out when writing. A null string is also
        /// left out and reads back as null, because no member asks for xsi:nil.
        /// </summary>
        [System.ComponentModel.DefaultValue("")]
        public string AccountRef { get; set; } // Account Ref 

        [System.ComponentModel.DefaultValue(0)]
        public double AmountPaid { get; set; } // Amount Paid 

        [System.ComponentModel.DefaultValue("")]
        public string BankCode { get; set; } // Bank Code 

        [System.ComponentModel.DefaultValue(0)]
        public byte BankFlag { get; set; } // Bank Flag 

        [System.ComponentModel.DefaultValue(0)]
        public byte Currency { get; set; } // Currency 

        [System.ComponentModel.DefaultValue(0)]
        public byte CurrencyUsed { get; set; } // Currency Used 

        /// <summary>
        /// The default text parses through the DateTime converter to DateTime.MinValue, which is
        /// the value of a DateTime never assigned. Unset dates like this one are omitted from the
        /// XML and read back as MinValue.
        /// </summary>
        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime Date { get; set; } // Date 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateDue { get; set; } // Date Due 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateForecast { get; set; } // Date of Forecast 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateLastCharge { get; set; } // Date Last Charge 

        /// <summary>
        /// Int16 is the same type as short in S50TransactionPost. The byte, Int16 and int widths
        /// bound what the XML may hold: an element holding 256 for a byte member such as BankFlag
        /// overflows when parsed, and Deserialize reports it as an InvalidOperationException.
        /// </summary>
        [System.ComponentModel.DefaultValue(0)]
        public Int16 DeletedFlag { get; set; } // Deleted Transaction 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DepositDate { get; set; } // Deposit Date 

        [System.ComponentModel.DefaultValue(0)]
        public byte DepositFlag { get; set; } // Deposit Flag 

        [System.ComponentModel.DefaultValue("")]
        public string Details { get; set; } // Details 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 ElecTrans { get; set; } // Electronic Transaction 

        [System.ComponentModel.DefaultValue(0)]
        public double EuroGross { get; set; } // Euro Gross 

        [System.ComponentModel.DefaultValue(0)]
        public double EuroRate { get; set; } // Euro Rate 

        [System.ComponentModel.DefaultValue(0)]
        public byte FinanceCharge { get; set; } // Financial Charge 

        /// <summary>
        /// FirstSplit, LastSplit and NoOfSplit are independent ints. Nothing in this class checks
        /// them against each other or against any split records.
        /// </summary>
        [System.ComponentModel.DefaultValue(0)]
        public int FirstSplit { get; set; } // 1st Split Number 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime ForecastInclude { get; set; } // Forecast Include 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignAmountPaid { get; set; } // Forein Amount Paid 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignGross { get; set; } // Foreign Gross 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignNetAmount { get; set; } // Foreign Net Amount 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignRate { get; set; } // Foreign Rate 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignTaxAmount { get; set; } // Foreign Tax Amount 

        [System.ComponentModel.DefaultValue(0)]
        public double InterestRate { get; set; } // Interest Rate 

        [System.ComponentModel.DefaultValue("")]
        public string InvRef { get; set; } // Invoice Reference 

        [System.ComponentModel.DefaultValue("")]
        public string JobReference { get; set; } // Job Reference 

        [System.ComponentModel.DefaultValue(0)]
        public int LastSplit { get; set; } // Last Split 

        /// <summary>
        /// NetAmount, TaxAmount and the gross and foreign figures are separate doubles. No member
        /// is computed from another, so a net of 100 and tax of 20 yield no 120 unless one is
        /// supplied.
        /// </summary>
        [System.ComponentModel.DefaultValue(0)]
        public double NetAmount { get; set; } // Net Amount 

        [System.ComponentModel.DefaultValue(0)]
        public int NextAccount { get; set; } // Next Account 

        [System.ComponentModel.DefaultValue(0)]
        public int NextBank { get; set; } // Next Bank 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 NoDisputed { get; set; } // No. of Disputed Splits 

        [System.ComponentModel.DefaultValue(0)]
        public int NoOfSplit { get; set; } // Number of Split 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 OpeningBalanceTrans { get; set; } // Opening Balance Transaction 

        [System.ComponentModel.DefaultValue(0)]
        public byte PaidFlag { get; set; } // Paid Flag 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime PostedDate { get; set; } // Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 PostingLocation { get; set; } // Posting Location

        [System.ComponentModel.DefaultValue("")]
        public string PracticeSolutionsRefn { get; set; } // Practice Solutions Reference 

        [System.ComponentModel.DefaultValue(0)]
        public int PrevAccount { get; set; } // Previous  Account 

        [System.ComponentModel.DefaultValue(0)]
        public int PrevBank { get; set; } // Previous Bank 

        [System.ComponentModel.DefaultValue(0)]
        public byte PrintedFlag { get; set; } // Printed Flag 

        [System.ComponentModel.DefaultValue("")]
        public string ProtxRefn { get; set; } // Protx Reference 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime ReconDate { get; set; } // Reconciliation Date 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; } // Record Create Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 RecordDeleted { get; set; } // Record Deleted Flag 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; } // Record Modify Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 RevaluationTrans { get; set; } // Revaluation Transaction 

        [System.ComponentModel.DefaultValue(0)]
        public double SettDiscountRate { get; set; } // Settlement Discount Rate 

        [System.ComponentModel.DefaultValue(0)]
        public double TaxAmount { get; set; } // Tax Amount 

        [System.ComponentModel.DefaultValue(0)]
        public byte Type { get; set; } // Type 

        [System.ComponentModel.DefaultValue(0)]
        public int UniqueRef { get; set; } // Unique Reference 

        [System.ComponentModel.DefaultValue("")]
        public string UserName { get; set; } // User Name 

        [System.ComponentModel.DefaultValue(0)]
        public byte VatFlag { get; set; } // VAT Flag 

		#endregion Properties
	}
}
