/*
 * Holds one company's setup record as a flat set of public read/write properties, and the
 * `XmlSerializer` turns it to and from XML under the class's `SetupData` root. Most members are
 * plain values with a `DefaultValue`, so any value equal to that default is left out of the
 * written XML. The numbered groups (`Address`, `AddressPrompt`, `ProductAnalysis`,
 * `ProjectCustom`, `PurchaseAnalysis`, `PurchasePeriod`, `SalesAddDisc`, `SalesAmountSold`,
 * `SalesAnalysis`, `SalesPeriod`) each have a Get/Set pair that takes an index. The pair builds a
 * property name from that index and passes it to the inherited `GetProperty` and `SetProperty`.
 * Those calls reach the same numbered properties the serializer reads and writes.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Data.SqlClient;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
public partial class ExpSetupData : ExpBase
{
    #region Generated Properties

    /// <summary>
    /// `Id` is written as an XML attribute on the root element, not as a child element. It has no
    /// `DefaultValue`, so it is always written, even when it is 0.
    /// </summary>
    [XmlAttribute()]
    public int Id { get; set; }

    /// <summary>
    /// `ExpRef` is also a root attribute. Because the default is "", an empty string is not
    /// written. A new instance holds null, not "", since the attribute does not set the property,
    /// and null is not written either.
    /// </summary>
    [DefaultValue("")]
    [XmlAttribute()]
    public string ExpRef { get; set; }

    /// <summary>
    /// The `Default*Account` strings below hold account references as text. A string that is empty
    /// or null drops out of the XML, and reading that XML back leaves the property null. An empty
    /// string therefore comes back as null after a round trip.
    /// </summary>
    [DefaultValue("")]
    public string DefaultBankChargesAccount { get; set; }

    [DefaultValue("")]
    public string DefaultExchRateGainsAccount { get; set; }

    [DefaultValue("")]
    public string DefaultExchRateLossesAccount { get; set; }

    [DefaultValue("")]
    public string DefaultSalesAccount { get; set; }

    [DefaultValue("")]
    public string DefaultSalesDiscountAccount { get; set; }

    [DefaultValue("")]
    public string DefaultPurchaseAccount { get; set; }

    [DefaultValue("")]
    public string DefaultPurchaseDiscountAccount { get; set; }

    [DefaultValue("")]
    public string DefaultProductSalesAccount { get; set; }

    [DefaultValue("")]
    public string DefaultProductPurchasesAccount { get; set; }

    [DefaultValue("")]
    public string DefaultSalesReceiptDiscountAccount { get; set; }

    [DefaultValue("")]
    public string DefaultPurchasePaymentDiscountAccount { get; set; }

    [DefaultValue("")]
    public string DefaultBankInterestReceivedAccount { get; set; }

    [DefaultValue("")]
    public string DefaultBankInterestChargedAccount { get; set; }

    /// <summary>
    /// This switch is held as a string, not as a byte or short flag like most switches here.
    /// Whatever text it has is written verbatim, and no check here limits it to particular values.
    /// </summary>
    [DefaultValue("")]
    public string UseSeparateInvoiceAndCreditNoteNumbering { get; set; }

    /// <summary>
    /// The next-number counters are strings, so a value such as "00042" keeps its leading zeros.
    /// Nothing here increments them or checks that they parse as numbers.
    /// </summary>
    [DefaultValue("")]
    public string NextInvoiceNumber { get; set; }

    [DefaultValue("")]
    public string NextCreditNoteNumber { get; set; }

    [DefaultValue("")]
    public string NextQuoteNumber { get; set; }

    /// <summary>
    /// The five stock discount names are lettered A to E rather than numbered. They have no indexed
    /// Get/Set pair and must be read and set by name.
    /// </summary>
    [DefaultValue("")]
    public string StockDiscAName { get; set; }

    [DefaultValue("")]
    public string StockDiscBName { get; set; }

    [DefaultValue("")]
    public string StockDiscCName { get; set; }

    [DefaultValue("")]
    public string StockDiscDName { get; set; }

    [DefaultValue("")]
    public string StockDiscEName { get; set; }

    [DefaultValue("")]
    public string ECSalesBranchPostcode { get; set; }

    /// <summary>
    /// For value-type members with a default of 0, a 0 value is left out of the XML. Reading it
    /// back still gives 0, because a missing element leaves the CLR default. Unlike the strings,
    /// these round-trip without change.
    /// </summary>
    [DefaultValue(((short)0))]
    public short AccessRights { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ActiveSearch { get; set; }

    /// <summary>
    /// Builds the name by appending the index, so index 2 names `Address2`, and the lookup is done
    /// by the inherited `GetProperty`. Only indexes 1 to 5 match a property declared here. Index 0
    /// names `Address0`, which does not exist.
    /// </summary>
    public string GetAddress(int index) { return GetProperty(this, "Address" + index); }

    /// <summary>
    /// Mirrors `GetAddress`. The value is stored through `SetProperty` under the same built name,
    /// so `SetAddress(3, x)` is meant to leave `x` in `Address3`, where the serializer picks it up.
    /// </summary>
    public void SetAddress(int index, string value)
    {
        SetProperty(this, "Address" + index, value);
    }

    [DefaultValue("")]
    public string Address1 { get; set; }

    [DefaultValue("")]
    public string Address2 { get; set; }

    [DefaultValue("")]
    public string Address3 { get; set; }

    [DefaultValue("")]
    public string Address4 { get; set; }

    [DefaultValue("")]
    public string Address5 { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte AddressOnStat { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte AddressOnStationery { get; set; }

    /// <summary>
    /// Same index pattern as `GetAddress`, for prompts 1 to 5. The prompt and address groups are
    /// separate properties, and setting one does not touch the other.
    /// </summary>
    public string GetAddressPrompt(int index) { return GetProperty(this, "AddressPrompt" + index); }

    public void SetAddressPrompt(int index, string value)
    {
        SetProperty(this, "AddressPrompt" + index, value);
    }

    [DefaultValue("")]
    public string AddressPrompt1 { get; set; }

    [DefaultValue("")]
    public string AddressPrompt2 { get; set; }

    [DefaultValue("")]
    public string AddressPrompt3 { get; set; }

    [DefaultValue("")]
    public string AddressPrompt4 { get; set; }

    [DefaultValue("")]
    public string AddressPrompt5 { get; set; }

    [DefaultValue(((short)0))]
    public short AgeDisputeCurrent { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte AllCustomers { get; set; }

    [DefaultValue(((short)0))]
    public short AllowNegativeStock { get; set; }

    [DefaultValue(((short)0))]
    public short AllowOnHoldTransEntry { get; set; }

    /// <summary>
    /// The numeric `BaseCurrency` and the text `BaseCurrencyISOCode` are stored independently.
    /// Nothing in this class keeps the two in step.
    /// </summary>
    [DefaultValue(((short)0))]
    public short BaseCurrency { get; set; }

    [DefaultValue("")]
    public string BaseCurrencyISOCode { get; set; }

    [DefaultValue(((short)0))]
    public short BudgetingType { get; set; }

    [DefaultValue("")]
    public string CashRegisterBank { get; set; }

    [DefaultValue("")]
    public string CashRegisterDiscrepenciesNom { get; set; }

    [DefaultValue("")]
    public string CashRegisterSalesNom { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte CashRegisterTaxInclusiveFlag { get; set; }

    [DefaultValue(((short)0))]
    public short CashRegisterTaxcode { get; set; }

    [DefaultValue(((short)0))]
    public short CashsalesAddMessage { get; set; }

    [DefaultValue("")]
    public string CashsalesDefaultBank { get; set; }

    [DefaultValue("")]
    public string CashsalesMessage { get; set; }

    [DefaultValue(((short)0))]
    public short CashsalesPrintGdn { get; set; }

    [DefaultValue(((short)0))]
    public short CashsalesPrintInvoice { get; set; }

    [DefaultValue(((short)0))]
    public short CashsalesPrintSop { get; set; }

    [DefaultValue(((short)0))]
    public short CashsalesUseDefaultBank { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte CharityEnabled { get; set; }

    [DefaultValue(((short)0))]
    public short ChequeLines { get; set; }

    /// <summary>
    /// The default text parses to `DateTime.MinValue`, which is also what an unset `DateTime`
    /// holds. An unset date is therefore left out of the XML, and it reads back as `MinValue`.
    /// </summary>
    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime ClosedLedgerCheckDate { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ClosedLedgerDateControlEnabled { get; set; }

    [DefaultValue("")]
    public string Companyid { get; set; }

    [DefaultValue("")]
    public string CountryCode { get; set; }

    [DefaultValue(((short)0))]
    public short CreditChargeDep { get; set; }

    [DefaultValue("")]
    public string CreditRef { get; set; }

    [DefaultValue("")]
    public string CustomerCountryCode { get; set; }

    [DefaultValue(((short)0))]
    public short DefCourier { get; set; }

    [DefaultValue(((short)0))]
    public short DefCreditBureau { get; set; }

    [DefaultValue(((short)0))]
    public short DefCustStatus { get; set; }

    [DefaultValue("")]
    public string DefDeliveryTerms { get; set; }

    [DefaultValue("")]
    public string DefDeliveryTermsForPurchases { get; set; }

    [DefaultValue("")]
    public string DefDeliveryTermsForSales { get; set; }

    [DefaultValue("")]
    public string DefNotc { get; set; }

    [DefaultValue("")]
    public string DefNotcForPurchases { get; set; }

    [DefaultValue("")]
    public string DefNotcForSales { get; set; }

    [DefaultValue(((int)(0)))]
    public int DefPurAddress { get; set; }

    [DefaultValue(((short)0))]
    public short DefSuppStatus { get; set; }

    [DefaultValue(((short)0))]
    public short DefaultChart { get; set; }

    [DefaultValue("")]
    public string DepartmentsLabel { get; set; }

    [DefaultValue("")]
    public string EMail { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte EnableProjectCosting { get; set; }

    [DefaultValue(((double)(0)))]
    public double EuroRate { get; set; }

    [DefaultValue(((short)0))]
    public short ExcludeDisputed { get; set; }

    [DefaultValue(((short)0))]
    public short ExcludeDoctor { get; set; }

    [DefaultValue("")]
    public string Fax { get; set; }

    /// <summary>
    /// Unlike its neighbours, `FinYearMonth` has no `DefaultValue`. It is always written, including
    /// 0, while `FinYearYear` is left out when it is 0.
    /// </summary>
    public byte FinYearMonth { get; set; }

    [DefaultValue(((short)(0)))]
    public short FinYearYear { get; set; }

    [DefaultValue("")]
    public string FixedassetsLabel { get; set; }

    [DefaultValue(((double)(0)))]
    public double FlatRateVatPercent { get; set; }

    [DefaultValue(((short)0))]
    public short GroupHistory { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte InvShowSpecialCodes { get; set; }

    [DefaultValue(((short)0))]
    public short InvoiceCarrDept { get; set; }

    [DefaultValue(((double)(0)))]
    public double InvoiceCarrNet { get; set; }

    [DefaultValue("")]
    public string InvoiceCarrNominal { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte InvoiceDefAcc { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte InvoiceDefQty { get; set; }

    [DefaultValue("")]
    public string InvoiceDefSrvtext { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte InvoiceDiscUnitprice { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte InvoiceUpdOrderno { get; set; }

    [DefaultValue(((short)0))]
    public short ItemAmendable { get; set; }

    /// <summary>
    /// The `Last*` timestamps follow the same rule as the other dates: `MinValue` marks "never set"
    /// and is not written. A real date is written in full.
    /// </summary>
    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastAuditCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastBackup { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastBankCheck { get; set; }

    [DefaultValue(((int)(0)))]
    public int LastCheque { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastClearAudit { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastInvoiceCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastMonthEnd { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastNominalCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastPopCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastPucrhaseCheck { get; set; }

    [DefaultValue(((int)(0)))]
    public int LastRemittance { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastSalesCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastSopCheck { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime LastStockCheck { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte MajorVersion { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte MinorVersion { get; set; }

    [DefaultValue("")]
    public string Name { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte NoRecurStartup { get; set; }

    [DefaultValue(((short)0))]
    public short NoVatTaxCode { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte NoWarnVisaReceipt { get; set; }

    [DefaultValue(((short)0))]
    public short NonVatableTaxCode { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte OverrideStockDep { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PopIntrastatEnabled { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PriceListPrices { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PrintCheque { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PrintLaser { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PrintPageThrow { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PrintPlain { get; set; }

    [DefaultValue(((short)0))]
    public short PrintPrefs { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PrintQuick { get; set; }

    /// <summary>
    /// Covers `ProductAnalysis1` to `ProductAnalysis3`. Any other index builds a name with no
    /// matching property in this class.
    /// </summary>
    public string GetProductAnalysis(int index) { return GetProperty(this, "ProductAnalysis" + index); }

    public void SetProductAnalysis(int index, string value)
    {
        SetProperty(this, "ProductAnalysis" + index, value);
    }

    [DefaultValue("")]
    public string ProductAnalysis1 { get; set; }

    [DefaultValue("")]
    public string ProductAnalysis2 { get; set; }

    [DefaultValue("")]
    public string ProductAnalysis3 { get; set; }

    [DefaultValue(((short)0))]
    public short ProgramType { get; set; }

    /// <summary>
    /// Indexed access to the three `ProjectCustom` strings. Index 1 names `ProjectCustom1`.
    /// </summary>
    public string GetProjectCustom(int index) { return GetProperty(this, "ProjectCustom" + index); }

    public void SetProjectCustom(int index, string value)
    {
        SetProperty(this, "ProjectCustom" + index, value);
    }

    [DefaultValue("")]
    public string ProjectCustom1 { get; set; }

    [DefaultValue("")]
    public string ProjectCustom2 { get; set; }

    [DefaultValue("")]
    public string ProjectCustom3 { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseAccountStatus { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseAgedPayments { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseAgreedTerms { get; set; }

    /// <summary>
    /// Indexed access to `PurchaseAnalysis1` to `PurchaseAnalysis3`, built the same way as the
    /// sales and product analysis pairs.
    /// </summary>
    public string GetPurchaseAnalysis(int index) { return GetProperty(this, "PurchaseAnalysis" + index); }

    public void SetPurchaseAnalysis(int index, string value)
    {
        SetProperty(this, "PurchaseAnalysis" + index, value);
    }

    [DefaultValue("")]
    public string PurchaseAnalysis1 { get; set; }

    [DefaultValue("")]
    public string PurchaseAnalysis2 { get; set; }

    [DefaultValue("")]
    public string PurchaseAnalysis3 { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PurchaseCalMthAged { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseCarrDept { get; set; }

    [DefaultValue(((double)(0)))]
    public double PurchaseCarrNet { get; set; }

    [DefaultValue("")]
    public string PurchaseCarrNominal { get; set; }

    [DefaultValue(((double)(0)))]
    public double PurchaseCreditLimit { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PurchaseCurrency { get; set; }

    [DefaultValue("")]
    public string PurchaseCurrencyISOCode { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseDaysToAge { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseDepartment { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte PurchaseDiscType { get; set; }

    [DefaultValue(((double)(0)))]
    public double PurchaseDiscountVal { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseDuedays { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseFuture { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseHoldMail { get; set; }

    [DefaultValue("")]
    public string PurchaseNominal { get; set; }

    [DefaultValue(((short)0))]
    public short PurchasePayDueDays { get; set; }

    /// <summary>
    /// Typed as short, matching `PurchasePeriod1` to `PurchasePeriod4`. The name is built the same
    /// way as for the string groups, so index 4 names `PurchasePeriod4`.
    /// </summary>
    public short GetPurchasePeriod(int index) { return GetProperty(this, "PurchasePeriod" + index); }

    /// <summary>
    /// Takes a short, so a caller holding an int must convert it before calling. The value is
    /// stored through `SetProperty` under the built name.
    /// </summary>
    public void SetPurchasePeriod(int index, short value)
    {
        SetProperty(this, "PurchasePeriod" + index, value);
    }

    [DefaultValue(((short)0))]
    public short PurchasePeriod1 { get; set; }

    [DefaultValue(((short)0))]
    public short PurchasePeriod2 { get; set; }

    [DefaultValue(((short)0))]
    public short PurchasePeriod3 { get; set; }

    [DefaultValue(((short)0))]
    public short PurchasePeriod4 { get; set; }

    [DefaultValue(((double)(0)))]
    public double PurchaseSettDiscount { get; set; }

    [DefaultValue(((short)0))]
    public short PurchaseTaxcode { get; set; }

    [DefaultValue("")]
    public string PurchaseTerms { get; set; }

    /// <summary>
    /// The create and modify dates are plain properties. Nothing here stamps them when the object
    /// changes, so they carry only what a caller or the XML gives them.
    /// </summary>
    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime RecordCreateDate { get; set; }

    /// <summary>
    /// `RecordDeleted` is an ordinary short value. The object is still built and written whatever
    /// it holds.
    /// </summary>
    [DefaultValue(((short)0))]
    public short RecordDeleted { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime RecordModifyDate { get; set; }

    [DefaultValue(((short)0))]
    public short RemittanceLinesPage { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportPosition { get; set; }

    [DefaultValue(((short)0))]
    public short ReportsBanner { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportsDisplay { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportsEmail { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportsFile { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportsPreview { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ReportsPrinter { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte RevisionNo { get; set; }

    [DefaultValue(((short)0))]
    public short SalesAccountStatus { get; set; }

    /// <summary>
    /// Covers ten slots. Index 10 builds `SalesAddDisc10`, so two-digit indexes work through the
    /// same concatenation as single digits.
    /// </summary>
    public double GetSalesAddDisc(int index) { return GetProperty(this, "SalesAddDisc" + index); }

    public void SetSalesAddDisc(int index, double value)
    {
        SetProperty(this, "SalesAddDisc" + index, value);
    }

    /// <summary>
    /// The slots are declared in the order 1, 10, 2 to 9. The indexed accessors find them by name,
    /// so this order does not change which property an index reaches.
    /// </summary>
    [DefaultValue(((double)(0)))]
    public double SalesAddDisc1 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc10 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc2 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc3 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc4 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc5 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc6 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc7 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc8 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAddDisc9 { get; set; }

    [DefaultValue(((short)0))]
    public short SalesAgedPayments { get; set; }

    [DefaultValue(((short)0))]
    public short SalesAgreedTerms { get; set; }

    /// <summary>
    /// Indexed access to `SalesAmountSold1` to `SalesAmountSold10` as doubles. Like `SalesAddDisc`,
    /// slot 10 is declared second.
    /// </summary>
    public double GetSalesAmountSold(int index) { return GetProperty(this, "SalesAmountSold" + index); }

    public void SetSalesAmountSold(int index, double value)
    {
        SetProperty(this, "SalesAmountSold" + index, value);
    }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold1 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold10 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold2 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold3 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold4 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold5 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold6 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold7 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold8 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesAmountSold9 { get; set; }

    /// <summary>
    /// Indexed access to `SalesAnalysis1` to `SalesAnalysis3`.
    /// </summary>
    public string GetSalesAnalysis(int index) { return GetProperty(this, "SalesAnalysis" + index); }

    public void SetSalesAnalysis(int index, string value)
    {
        SetProperty(this, "SalesAnalysis" + index, value);
    }

    [DefaultValue("")]
    public string SalesAnalysis1 { get; set; }

    [DefaultValue("")]
    public string SalesAnalysis2 { get; set; }

    [DefaultValue("")]
    public string SalesAnalysis3 { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte SalesCalMthAged { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesCreditLimit { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte SalesCurrency { get; set; }

    [DefaultValue("")]
    public string SalesCurrencyISOCode { get; set; }

    [DefaultValue(((short)0))]
    public short SalesDaysToAge { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesDefCallrate { get; set; }

    [DefaultValue(((short)0))]
    public short SalesDepartment { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte SalesDiscType { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesDiscountVal { get; set; }

    [DefaultValue(((short)0))]
    public short SalesDuedays { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesFinanceRate { get; set; }

    [DefaultValue(((short)0))]
    public short SalesFuture { get; set; }

    [DefaultValue(((short)0))]
    public short SalesHoldMail { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime SalesLastFinDate { get; set; }

    [DefaultValue("")]
    public string SalesNominal { get; set; }

    [DefaultValue(((short)0))]
    public short SalesPayDueDays { get; set; }

    /// <summary>
    /// Short-typed accessor for `SalesPeriod1` to `SalesPeriod4`, matching the purchase period
    /// pair.
    /// </summary>
    public short GetSalesPeriod(int index) { return GetProperty(this, "SalesPeriod" + index); }

    public void SetSalesPeriod(int index, short value)
    {
        SetProperty(this, "SalesPeriod" + index, value);
    }

    [DefaultValue(((short)0))]
    public short SalesPeriod1 { get; set; }

    [DefaultValue(((short)0))]
    public short SalesPeriod2 { get; set; }

    [DefaultValue(((short)0))]
    public short SalesPeriod3 { get; set; }

    [DefaultValue(((short)0))]
    public short SalesPeriod4 { get; set; }

    [DefaultValue(((double)(0)))]
    public double SalesSettDiscount { get; set; }

    [DefaultValue(((short)0))]
    public short SalesTaxcode { get; set; }

    [DefaultValue("")]
    public string SalesTerms { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ShowReportBitmap { get; set; }

    [DefaultValue(((short)0))]
    public short SingleUserFlag { get; set; }

    [DefaultValue(((short)0))]
    public short SkeletonJournals { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte SopIntrastatEnabled { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte SpecialPrices { get; set; }

    [DefaultValue("")]
    public string StockcategoryLabel { get; set; }

    [DefaultValue(((short)0))]
    public short StockCategory { get; set; }

    [DefaultValue(((short)0))]
    public short StockDepartment { get; set; }

    /// <summary>
    /// `StockNegativeCounter` is an int, not a short, so it holds values above 32767. It is still
    /// left out of the XML when it is 0.
    /// </summary>
    [DefaultValue(((int)(0)))]
    public int StockNegativeCounter { get; set; }

    [DefaultValue("")]
    public string StockNominal { get; set; }

    [DefaultValue("")]
    public string StockPurchaseNominal { get; set; }

    /// <summary>
    /// `StockQtydp` and `StockUnitdp` are separate shorts. Nothing here applies them to any stored
    /// quantity or price.
    /// </summary>
    [DefaultValue(((short)0))]
    public short StockQtydp { get; set; }

    [DefaultValue(((short)0))]
    public short StockTaxcode { get; set; }

    [DefaultValue(((short)0))]
    public short StockUnitdp { get; set; }

    [DefaultValue("")]
    public string StockUnits { get; set; }

    [DefaultValue("")]
    public string SupplierCountryCode { get; set; }

    [DefaultValue("")]
    public string Telephone { get; set; }

    [DefaultValue("")]
    public string Telephone2 { get; set; }

    [DefaultValue(((short)0))]
    public short TermsWarning { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte Timeslips { get; set; }

    [DefaultValue(((short)0))]
    public short TransferDefaults { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateActivityPosting { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateAgedModify { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateAgedPosting { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateBalanceModify { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateBalancePosting { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLazyAdd { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLazyModify { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLazyPosting { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLedgerAdd { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLedgerModify { get; set; }

    [DefaultValue(((short)0))]
    public short UpdateLedgerPosting { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte UpdateServiceText { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ValidateVatNo { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte ValueDiscounts { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte VatCashFlag { get; set; }

    /// <summary>
    /// The VAT registration number is kept as free text, with no format check. `ValidateVatNo` is
    /// only a stored byte, and this class does nothing with it.
    /// </summary>
    [DefaultValue("")]
    public string VatRegNumber { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte VatRegisteredFlag { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte VatSchemeFlag { get; set; }

    [DefaultValue("")]
    public string VatReturnFrequency { get; set; }

    [DefaultValue("")]
    public string WallBitmap { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte WallPos { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte WallShow { get; set; }

    [DefaultValue(((short)0))]
    public short WelcomeScreenFlag { get; set; }

    [DefaultValue("")]
    public string WizScaleCode { get; set; }

    /// <summary>
    /// The `Wiz*` dates follow the `MinValue` rule. A wizard step whose date was never set writes
    /// no element.
    /// </summary>
    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime WizScaleDate { get; set; }

    [DefaultValue("")]
    public string WizStartBill { get; set; }

    [DefaultValue(((short)0))]
    public short WizStartGroupBank { get; set; }

    [DefaultValue(((short)0))]
    public short WizStartGroupPp { get; set; }

    [DefaultValue(((short)0))]
    public short WizStartGroupSr { get; set; }

    [DefaultValue(((short)0))]
    public short WizStartLastPos { get; set; }

    [DefaultValue(((byte)(0)))]
    public byte WizStartRun { get; set; }

    [DefaultValue(((short)0))]
    public short WizStartSplits { get; set; }

    [DefaultValue("")]
    public string WizStkCloseCode { get; set; }

    /// <summary>
    /// A closing value of exactly 0 is not written, and it reads back as 0.
    /// </summary>
    [DefaultValue(((double)(0)))]
    public double WizStkCloseVal { get; set; }

    [DefaultValue("")]
    public string WizStkCode { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime WizStkDate { get; set; }

    [DefaultValue(((double)(0)))]
    public double WizVatAmount { get; set; }

    [DefaultValue("")]
    public string WizVatCode { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime WizVatDate { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime WizVatDateFrom { get; set; }

    [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
    public DateTime WizVatDateTo { get; set; }

    [DefaultValue(((double)(0)))]
    public double WizVatPurAmount { get; set; }

    [DefaultValue(((double)(0)))]
    public double WizVatSalAmount { get; set; }

    /// <summary>
    /// `Www` is the last stored property. Like the other strings, it is not written when it is
    /// empty or null.
    /// </summary>
    [DefaultValue("")]
    public string Www { get; set; }


    #endregion
}
}
