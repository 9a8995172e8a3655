/*
 * Defines the XML shapes used to export ledger transactions and VAT rates. A Transaction element
 * carries Id, TypeID and ExpRef as attributes, then a Header element and a Splits list whose items
 * are written as Split elements, all through XmlSerializer. Callers build a transaction by filling
 * Header and calling Add once per split, then call ToXml. The DefaultValue attributes let
 * XmlSerializer leave out members still holding their declared default. ExpVatRate is a reusable
 * record: AddTaxCode overwrites its attributes and writes it once per tax code.
 */
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    [XmlRoot("Transaction")]
    public class ExpTransaction
    {
        /// <summary>
        /// Reads the ExportTransactions value under the migration key in HKEY_LOCAL_MACHINE.
        /// Registry.GetValue returns the "False" fallback when the value is missing, but returns
        /// null when the key itself is missing. Calling ToString on that null throws, and the catch
        /// turns the exception into false.
        /// </summary>
        public static bool TransactionExportRequired
        {
            get
            {
                try
                {
                    // The comparison is ordinal and case-sensitive. Only the exact text "True"
                    // enables export, so "true" or a DWORD of 1 (which reads as "1") both give
                    // false.
                    return Registry.GetValue("HKEY_LOCAL_MACHINE\\SOFTWARE\\Sage\\Migration", "ExportTransactions", "False").ToString() ==
                           "True";
                }
                catch (Exception)
                {
                    // Security and access errors, and the null key case, all mean no export rather
                    // than a failed migration.
                    return false;
                }
            }
        }

        /// <summary>
        /// These three have no DefaultValue, so they are written on every Transaction element
        /// whenever they hold a value.
        /// </summary>
        [XmlAttribute]
        public int Id { get; set; }
        [XmlAttribute]
        public string TypeID { get; set; }
        [XmlAttribute]
        public string ExpRef { get; set; }
        /// <summary>
        /// Initialised here so a new transaction always has a header to fill. It is serialized as a
        /// child element named Header.
        /// </summary>
        public ExpTransactionHeader Header = new ExpTransactionHeader();

        /// <summary>
        /// Written as a Splits wrapper element. Each item is named Split because of the XmlType on
        /// ExpTransactionSplit.
        /// </summary>
        public List<ExpTransactionSplit> Splits = new List<ExpTransactionSplit>();

        /// <summary>
        /// Appends a blank split and hands it back so the caller can set its fields. Splits[Count -
        /// 1] is the item just appended, and because it is a reference, later changes show up in
        /// the list.
        /// </summary>
        public ExpTransactionSplit Add()
        {
            Splits.Add(new ExpTransactionSplit());
            return Splits[Splits.Count - 1];
        }

        public void ToXml(XmlWriter writer)
        {
            // Mapping the empty prefix to the empty namespace stops XmlSerializer from adding its
            // default xsi and xsd declarations to the root element.
            XmlSerializerNamespaces xmlns = new XmlSerializerNamespaces();
            xmlns.Add(string.Empty, string.Empty);
            // GetType() serializes the runtime type, so the root is Transaction via XmlRoot.
            var serializer = new XmlSerializer(GetType());
            serializer.Serialize(writer, this, xmlns);
        }
    }

    /// <summary>
    /// Header values are written as child elements, except ExpRef, which is an attribute. Empty
    /// strings and unset dates match their DefaultValue and produce no element at all.
    /// </summary>
    public class ExpTransactionHeader : ExpBase
    {
        [DefaultValue("")]
        public string AccountRef { get; set; }
        [XmlAttribute, DefaultValue("")]
        public string ExpRef { get; set; }
        [DefaultValue(0)]
        public double AmountPaid { get; set; }
        [DefaultValue("")]
        public string BankCode { get; set; }
        [DefaultValue(0)]
        public byte BankFlag { get; set; }
        [DefaultValue(0)]
        public byte Currency { get; set; }
        [DefaultValue("")]
        public string CurrencyISOCode { get; set; }
        [DefaultValue(0)]
        public byte CurrencyUsed { get; set; }
        /// <summary>
        /// An unassigned DateTime is DateTime.MinValue, which equals this default text, so dates
        /// never set are omitted rather than written as year 1.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime Date { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateDue { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateForecast { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateLastCharge { get; set; }
        [DefaultValue(0)]
        public short DeletedFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DepositDate { get; set; }
        [DefaultValue(0)]
        public byte DepositFlag { get; set; }
        [DefaultValue("")]
        public string Details { get; set; }
        [DefaultValue(0)]
        public short ElecTrans { get; set; }
        [DefaultValue(0)]
        public double EuroGross { get; set; }
        [DefaultValue(0)]
        public double EuroRate { get; set; }
        [DefaultValue(0)]
        public byte FinanceCharge { get; set; }
        [DefaultValue(0)]
        public int FirstSplit { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime ForecastInclude { get; set; }
        [DefaultValue(0)]
        public double ForeignAmountPaid { get; set; }
        [DefaultValue(0)]
        public double ForeignGross { get; set; }
        [DefaultValue(0)]
        public double ForeignNetAmount { get; set; }
        [DefaultValue(0)]
        public double ForeignRate { get; set; }
        [DefaultValue(0)]
        public double ForeignTaxAmount { get; set; }
        [DefaultValue(0)]
        public double InterestRate { get; set; }
        [DefaultValue("")]
        public string InvRef { get; set; }
        [DefaultValue("")]
        public string JobReference { get; set; }
        [DefaultValue(0)]
        public int LastSplit { get; set; }
        [DefaultValue(0)]
        public double NetAmount { get; set; }
        [DefaultValue(0)]
        public int NextAccount { get; set; }
        [DefaultValue(0)]
        public int NextBank { get; set; }
        [DefaultValue(0)]
        public short NoDisputed { get; set; }
        [DefaultValue(0)]
        public int NoOfSplit { get; set; }
        [DefaultValue(0)]
        public short OpeningBalanceTrans { get; set; }
        [DefaultValue(0)]
        public byte PaidFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime PostedDate { get; set; }
        [DefaultValue(0)]
        public short PostingLocation { get; set; }
        [DefaultValue("")]
        public string PracticeSolutionsRefn { get; set; }
        [DefaultValue(0)]
        public int PrevAccount { get; set; }
        [DefaultValue(0)]
        public int PrevBank { get; set; }
        [DefaultValue(0)]
        public byte PrintedFlag { get; set; }
        [DefaultValue("")]
        public string ProtxRefn { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime ReconDate { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }
        [DefaultValue(0)]
        public short RecordDeleted { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }
        [DefaultValue(0)]
        public short RevaluationTrans { get; set; }
        [DefaultValue(0)]
        public double SettDiscountRate { get; set; }
        [DefaultValue(0)]
        public double TaxAmount { get; set; }
        [DefaultValue(0)]
        public byte Type { get; set; }
        [DefaultValue(0)]
        public int UniqueRef { get; set; }
        [DefaultValue("")]
        public string UserName { get; set; }
        [DefaultValue(0)]
        public byte VatFlag { get; set; }
    }

    /// <summary>
    /// XmlType gives each entry of ExpTransaction.Splits the element name Split.
    /// </summary>
    [XmlType("Split")]
    public class ExpTransactionSplit : ExpBase
    {
        [DefaultValue(0)]
        public double AmountPaid { get; set; }
        [DefaultValue(0)]
        public byte BankFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime Date { get; set; }
        [DefaultValue(0)]
        public short DeletedFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DepositDate { get; set; }
        [DefaultValue(0)]
        public byte DepositFlag { get; set; }
        [DefaultValue(0)]
        public short DeptNumber { get; set; }
        [DefaultValue("")]
        public string Details { get; set; }
        [DefaultValue(0)]
        public short DisputeType { get; set; }
        [DefaultValue(0)]
        public int DoctorLink { get; set; }
        [DefaultValue(0)]
        public int FirstUsage { get; set; }
        [DefaultValue(0)]
        public double ForeignAmountPaid { get; set; }
        [DefaultValue(0)]
        public double ForeignNetAmount { get; set; }
        [DefaultValue(0)]
        public double ForeignTaxAmount { get; set; }
        [DefaultValue(0)]
        public int FundNumber { get; set; }
        [DefaultValue(0)]
        public int HeaderNumber { get; set; }
        [DefaultValue("")]
        public string InternalRef { get; set; }
        [DefaultValue(0)]
        public int LastUsage { get; set; }
        [DefaultValue(0)]
        public double NetAmount { get; set; }
        [DefaultValue(0)]
        public int NextNominal { get; set; }
        [DefaultValue(0)]
        public int NextSplit { get; set; }
        [DefaultValue(0)]
        public int NoOfUsage { get; set; }
        [DefaultValue("")]
        public string NominalCode { get; set; }
        [DefaultValue(0)]
        public byte PaidFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime PostedDate { get; set; }
        [DefaultValue(0)]
        public int PrevNominal { get; set; }
        [DefaultValue(0)]
        public int PrevSplit { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }
        [DefaultValue(0)]
        public short RecordDeleted { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }
        [DefaultValue(0)]
        public short Status { get; set; }
        [DefaultValue(0)]
        public double TaxAmount { get; set; }
        /// <summary>
        /// TaxCode has no DefaultValue, so it is written for every split, even when it is 0.
        /// </summary>
        public short TaxCode { get; set; }
        [DefaultValue(0)]
        public int TranNumber { get; set; }
        [DefaultValue(0)]
        public byte Type { get; set; }
        [DefaultValue(0)]
        public int UniqueRef { get; set; }
        [DefaultValue("")]
        public string UserName { get; set; }
        [DefaultValue(0)]
        public byte VatFlag { get; set; }
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime VatReconciledDate { get; set; }
        [DefaultValue(0)]
        public int VatReturnId { get; set; }

    }

    /// <summary>
    /// Every member of ExpVatRate is an attribute on a single VATRate element.
    /// </summary>
    [XmlRoot("VATRate")]
    public class ExpVatRate : ExpBase
    {
        [XmlAttribute]
        public int Id { get; set; }
        [XmlAttribute]
        public double Rate { get; set; }
        [XmlAttribute]
        public string Description { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte EuroPurchase { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte EuroSale { get; set; }
        /// <summary>
        /// IncludeInReturn has no DefaultValue, so it is always written. AddTaxCode does not set it
        /// or NonECTransaction, so both keep whatever the instance already held, which is 0 on a
        /// fresh instance.
        /// </summary>
        [XmlAttribute]
        public byte IncludeInReturn { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte FlatRateCapitalAsset { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte ReverseCharge { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte GoodsForResale { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte InUse { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte Related { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte RateType { get; set; }
        [XmlAttribute, DefaultValue(0)]
        public byte NonECTransaction { get; set; }
        // The default is to use the values provided, but there are options now to override
        // which enables us to migrate SageLine50 currently unsupported features.
        public void AddTaxCode(XmlWriter writer, int rateIndex, double rate, string codeDesc, byte ecSales = 0, byte ecPurch = 0, byte inUse = 1, byte reverseCharge = 0, byte goodsForResale = 0, byte flatRateCapitalAsset = 0, byte related = 0, byte rateType = 0)
        {
            // The same instance is reused: every parameter overwrites its property before ToXml
            // writes the element. Values from an earlier call survive only in properties that have
            // no parameter.
            try
            {
                Id = rateIndex;
                Rate = rate;
                InUse = inUse;
                EuroSale = ecSales;
                EuroPurchase = ecPurch;
                Description = codeDesc;
                ReverseCharge = reverseCharge;
                GoodsForResale = goodsForResale;
                FlatRateCapitalAsset = flatRateCapitalAsset;
                Related = related;
                RateType = rateType;
                ToXml(writer);
            }
            catch (ArgumentOutOfRangeException e)
            {
                // Range and format errors are reported as warning 1300 against the VAT area, with
                // this rate record as the format argument and the rate index as detail. The method
                // then returns normally, so the caller can move on to the next tax code. Any other
                // exception type propagates.
                Status.WarnOfError(StatusArea.VAT,
                    string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(1300), this), e, 1300, rateIndex.ToStr());
            }
            catch (FormatException e)
            {
                Status.WarnOfError(StatusArea.VAT,
                    string.Format(System.Globalization.CultureInfo.InvariantCulture, Status.GetMessageString(1300), this), e, 1300, rateIndex.ToStr());
            }
        }
    }
}
