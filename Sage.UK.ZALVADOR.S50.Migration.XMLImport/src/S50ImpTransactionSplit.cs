/*
 * Holds one transaction split as plain auto-properties for XmlSerializer, with every property
 * written as a child element of the same name. It mirrors S50SplitData member for member, except
 * that it has no Id or ExpRef and keeps its values in ordinary properties instead of going through
 * GetField and SetField. DefaultValue lets the serializer skip members at their default when
 * writing; reading leaves absent members at their CLR initial values.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// XmlType gives this type the XML name Split instead of its class name.
    /// </summary>
    [System.Xml.Serialization.XmlType("Split")]
    public class S50ImpTransactionSplit : S50ImpBase
    {
        #region Properties

        [System.ComponentModel.DefaultValue(0)]
        public double AmountPaid { get; set; } // Amount Paid 

        [System.ComponentModel.DefaultValue(0)]
        public byte BankFlag { get; set; } // Bank Flag 

        /// <summary>
        /// The default text is DateTime.MinValue, the value of an unassigned DateTime, so split
        /// dates never set are left out when writing.
        /// </summary>
        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime Date { get; set; } // Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 DeletedFlag { get; set; } // Deleted Split 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DepositDate { get; set; } // Deposit Date 

        [System.ComponentModel.DefaultValue(0)]
        public byte DepositFlag { get; set; } // Deposit Flag 

        /// <summary>
        /// DeptNumber and the other Int16 members accept only -32768 to 32767 from the XML. A
        /// larger number such as 40000 overflows during parsing, and Deserialize fails.
        /// </summary>
        [System.ComponentModel.DefaultValue(0)]
        public Int16 DeptNumber { get; set; } // Department No. 

        [System.ComponentModel.DefaultValue("")]
        public string Details { get; set; } // Details 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 DisputeType { get; set; } // Dispute Type 

        [System.ComponentModel.DefaultValue(0)]
        public int DoctorLink { get; set; } // Doctor Link 

        [System.ComponentModel.DefaultValue(0)]
        public int FirstUsage { get; set; } // 1st Usage Number 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignAmountPaid { get; set; } // Foreign Amount Paid 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignNetAmount { get; set; } // Foreign Net Amount 

        [System.ComponentModel.DefaultValue(0)]
        public double ForeignTaxAmount { get; set; } // Foreign Tax Amount 

        [System.ComponentModel.DefaultValue(0)]
        public int FundNumber { get; set; } // Fund No. 

        /// <summary>
        /// HeaderNumber, TranNumber and the next and previous split and nominal numbers are plain
        /// ints. Nothing here checks that they point at existing records.
        /// </summary>
        [System.ComponentModel.DefaultValue(0)]
        public int HeaderNumber { get; set; } // Header No. 

        [System.ComponentModel.DefaultValue("")]
        public string InternalRef { get; set; } // Internal Reference 

        [System.ComponentModel.DefaultValue(0)]
        public int LastUsage { get; set; } // Last Usage Number 

        [System.ComponentModel.DefaultValue(0)]
        public double NetAmount { get; set; } // Net Amount 

        [System.ComponentModel.DefaultValue(0)]
        public int NextNominal { get; set; } // Next Nominal 

        [System.ComponentModel.DefaultValue(0)]
        public int NextSplit { get; set; } // Next Split 

        [System.ComponentModel.DefaultValue(0)]
        public int NoOfUsage { get; set; } // Number of Usage 

        [System.ComponentModel.DefaultValue("")]
        public string NominalCode { get; set; } // Nominal Code 

        [System.ComponentModel.DefaultValue(0)]
        public byte PaidFlag { get; set; } // Paid Flag 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime PostedDate { get; set; } // Posted Date 

        [System.ComponentModel.DefaultValue(0)]
        public int PrevNominal { get; set; } // Prev Nominal 

        [System.ComponentModel.DefaultValue(0)]
        public int PrevSplit { get; set; } // Prev Split 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; } // Record Create Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 RecordDeleted { get; set; } // Record Deleted Flag 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; } // Record Modify Date 

        [System.ComponentModel.DefaultValue(0)]
        public Int16 Status { get; set; } // Status 

        [System.ComponentModel.DefaultValue(0)]
        public double TaxAmount { get; set; } // Tax Amount 

        /// <summary>
        /// Unlike its neighbours, TaxCode carries no DefaultValue, so it is written even when it is
        /// 0. An absent element still reads back as 0.
        /// </summary>
        public Int16 TaxCode { get; set; } // Tax Code 

        [System.ComponentModel.DefaultValue(0)]
        public int TranNumber { get; set; } // Transaction No. 

        [System.ComponentModel.DefaultValue(0)]
        public byte Type { get; set; } // Type 

        [System.ComponentModel.DefaultValue(0)]
        public int UniqueRef { get; set; } // Unique Reference 

        [System.ComponentModel.DefaultValue("")]
        public string UserName { get; set; } // User Name 

        [System.ComponentModel.DefaultValue(0)]
        public byte VatFlag { get; set; } // VAT Flag 

        [System.ComponentModel.DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime VatReconciledDate { get; set; } // VAT Reconciled Date 

        [System.ComponentModel.DefaultValue(0)]
        public int VatReturnId { get; set; } // VAT Return ID 

        #endregion // Properties

    } // S50ImpTransactionSplit
}
