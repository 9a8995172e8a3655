/*
 * Describes one supplier record as an object shaped for XmlSerializer: the root element is
 * Supplier, Id, ExpRef and BalanceTransactionsExported are written as attributes, and every other
 * public property becomes a child element. Nearly every property carries a DefaultValue equal to
 * its type's empty state (0, the empty string or DateTime.MinValue), so the serializer leaves out
 * any member still holding that value and the output stays small. Numbered groups of fields, such
 * as the address lines or the twelve monthly totals, can also be reached by index. Each Get and
 * Set pair builds the property name from a prefix and the index, then passes it with this instance
 * to the GetProperty and SetProperty helpers the class inherits.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System;
    using System.ComponentModel;
    using System.Xml.Serialization;

    /// <summary>
    /// Names the root element Supplier instead of the class name, so documents read back must use
    /// that element name at the root.
    /// </summary>
    [XmlRoot("Supplier")]
    public class ExpSupplier : ExpBase
    {
        /*  EXPORT  */

        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>
        /// Written as an attribute on the Supplier element and omitted when it equals the empty
        /// string default. When reading, an absent attribute leaves the property null rather than
        /// the empty string, because XmlSerializer does not apply DefaultValue on input.
        /// </summary>
        [DefaultValue("")]
        [XmlAttribute]
        public string ExpRef { get; set; }

        /// <summary>
        /// Serialized as a child element rather than an attribute, so it can hold multi-line text
        /// in element content.
        /// </summary>
        [DefaultValue("")]
        public string Memo { get; set; }

        /// <summary>
        /// Kept as a string attribute, so whatever text is assigned is written verbatim and only
        /// the empty string is suppressed.
        /// </summary>
        [DefaultValue("")]
        [XmlAttribute]
        public string BalanceTransactionsExported { get; set; }

        [DefaultValue("")]
        public string AccountManager { get; set; }

        /// <summary>
        /// Stored as a byte flag. With the default of 0 the element appears only when the value is
        /// non-zero.
        /// </summary>
        [DefaultValue(0)]
        public byte AccountOnHold { get; set; }

        /// <summary>
        /// The string converts to DateTime.MinValue, which is also default(DateTime). A date that
        /// was never assigned is therefore omitted, and any real date is written in xs:dateTime
        /// form.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime AccountOpened { get; set; }

        [DefaultValue("")]
        public string AccountNumber { get; set; }

        [DefaultValue("")]
        public string AccountRef { get; set; }

        [DefaultValue("")]
        public string AccountTypeName { get; set; }

        [DefaultValue(0)]
        public short AccountStatus { get; set; }

        [DefaultValue(0)]
        public short AccountType { get; set; }

        /// <summary>
        /// Appends the index to the prefix, so index 2 addresses Address2. Matching properties
        /// exist for indexes 1 to 5, and the inherited helper does the lookup against this
        /// instance.
        /// </summary>
        public string GetAddress(int index)
        {
            return GetProperty(this, "Address" + index);
        }

        /// <summary>
        /// Writes through the property name into the same auto-property the serializer reads, so a
        /// value set by index is exported exactly like one set directly.
        /// </summary>
        public void SetAddress(int index, string value)
        {
            SetProperty(this, "Address" + index, value);
        }

        /// <summary>
        /// Each line is its own element, Address1 to Address5, rather than a repeated list element,
        /// which is why indexed access needs the name-building helpers above.
        /// </summary>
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

        /// <summary>
        /// Maps index 1 to 3 onto Analysis1 to Analysis3 by name concatenation.
        /// </summary>
        public string GetAnalysis(int index)
        {
            return GetProperty(this, "Analysis" + index);
        }

        /// <summary>
        /// Counterpart of GetAnalysis and uses the same index range.
        /// </summary>
        public void SetAnalysis(int index, string value)
        {
            SetProperty(this, "Analysis" + index, value);
        }

        [DefaultValue("")]
        public string Analysis1 { get; set; }

        [DefaultValue("")]
        public string Analysis2 { get; set; }

        [DefaultValue("")]
        public string Analysis3 { get; set; }

        [DefaultValue(0)]
        public short Bacs { get; set; }

        [DefaultValue("")]
        public string BacsReference { get; set; }

        /// <summary>
        /// Held as a double. An exact zero balance is not written, so a reader sees a missing
        /// element and the property keeps its initial 0.
        /// </summary>
        [DefaultValue(0)]
        public double Balance { get; set; }

        [DefaultValue("")]
        public string BankAccountName { get; set; }

        [DefaultValue("")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// Builds BankAdditionalRef plus the index. Properties exist for 1 to 3.
        /// </summary>
        public string GetBankAdditionalRef(int index)
        {
            return GetProperty(this, "BankAdditionalRef" + index);
        }

        public void SetBankAdditionalRef(int index, string value)
        {
            SetProperty(this, "BankAdditionalRef" + index, value);
        }

        [DefaultValue("")]
        public string BankAdditionalRef1 { get; set; }

        [DefaultValue("")]
        public string BankAdditionalRef2 { get; set; }

        [DefaultValue("")]
        public string BankAdditionalRef3 { get; set; }

        /// <summary>
        /// The longer prefix keeps these distinct from the plain address lines: index 1 yields
        /// BankAddress1, never Address1. Properties exist for 1 to 5.
        /// </summary>
        public string GetBankAddress(int index)
        {
            return GetProperty(this, "BankAddress" + index);
        }

        public void SetBankAddress(int index, string value)
        {
            SetProperty(this, "BankAddress" + index, value);
        }

        [DefaultValue("")]
        public string BankAddress1 { get; set; }

        [DefaultValue("")]
        public string BankAddress2 { get; set; }

        [DefaultValue("")]
        public string BankAddress3 { get; set; }

        [DefaultValue("")]
        public string BankAddress4 { get; set; }

        [DefaultValue("")]
        public string BankAddress5 { get; set; }

        [DefaultValue("")]
        public string BankBicswift { get; set; }

        [DefaultValue("")]
        public string BankIban { get; set; }

        [DefaultValue("")]
        public string BankName { get; set; }

        [DefaultValue("")]
        public string BankRollNumber { get; set; }

        [DefaultValue("")]
        public string BankSortCode { get; set; }

        [DefaultValue("")]
        public string BuildSocietyRef { get; set; }

        [DefaultValue(0)]
        public short BuildingSociety { get; set; }

        [DefaultValue(0)]
        public short CanApplyCharges { get; set; }

        [DefaultValue("")]
        public string ContactName { get; set; }

        [DefaultValue("")]
        public string CountryCode { get; set; }

        [DefaultValue(0)]
        public short CreditAppReceived { get; set; }

        /// <summary>
        /// Same DateTime.MinValue default as the other dates, so an unset application date is left
        /// out of the output.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime CreditAppliedFor { get; set; }

        [DefaultValue(0)]
        public double CreditBf { get; set; }

        [DefaultValue(0)]
        public short CreditBureau { get; set; }

        [DefaultValue("")]
        public string CreditCardNo { get; set; }

        [DefaultValue(0)]
        public double CreditCf { get; set; }

        [DefaultValue(0)]
        public double CreditLimit { get; set; }

        /// <summary>
        /// The value comes back through the inherited helper as a double. The index is turned into
        /// decimal text, so 12 gives CreditMth12 rather than being read as CreditMth1; slots 1 to
        /// 12 exist.
        /// </summary>
        public double GetCreditMth(int index)
        {
            return GetProperty(this, "CreditMth" + index);
        }

        [DefaultValue(0)]
        public double CreditMth1 { get; set; }

        /// <summary>
        /// Its position between the properties has no effect, because lookup goes by the built name
        /// and methods are not serialized.
        /// </summary>
        public void SetCreditMth(int index, double value)
        {
            SetProperty(this, "CreditMth" + index, value);
        }

        /// <summary>
        /// XmlSerializer emits elements in the order it reflects these properties, which in
        /// practice follows declaration, so CreditMth10 to 12 come out before CreditMth2.
        /// Reordering them changes the XML layout but not lookup by name.
        /// </summary>
        [DefaultValue(0)]
        public double CreditMth10 { get; set; }

        [DefaultValue(0)]
        public double CreditMth11 { get; set; }

        [DefaultValue(0)]
        public double CreditMth12 { get; set; }

        [DefaultValue(0)]
        public double CreditMth2 { get; set; }

        [DefaultValue(0)]
        public double CreditMth3 { get; set; }

        [DefaultValue(0)]
        public double CreditMth4 { get; set; }

        [DefaultValue(0)]
        public double CreditMth5 { get; set; }

        [DefaultValue(0)]
        public double CreditMth6 { get; set; }

        [DefaultValue(0)]
        public double CreditMth7 { get; set; }

        [DefaultValue(0)]
        public double CreditMth8 { get; set; }

        [DefaultValue(0)]
        public double CreditMth9 { get; set; }

        [DefaultValue(0)]
        public short CreditPosition { get; set; }

        [DefaultValue("")]
        public string CreditReference { get; set; }

        [DefaultValue(0)]
        public byte Currency { get; set; }

        [DefaultValue("")]
        public string CurrencyISOCode { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DateCreditAppReceived { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime DeclarationValidFrom { get; set; }

        /// <summary>
        /// Has no DefaultValue. An empty string is still written as an empty element, while null is
        /// left out by the serializer's normal handling of null references.
        /// </summary>
        public string DefNomCode { get; set; }

        /// <summary>
        /// Has no DefaultValue, so unlike the surrounding short fields it is written even when it
        /// is 0.
        /// </summary>
        public short DefTaxCode { get; set; }

        public string GetDelAddress(int index)
        {
            return GetProperty(this, "DelAddress" + index);
        }

        public void SetDelAddress(int index, string value)
        {
            SetProperty(this, "DelAddress" + index, value);
        }

        [DefaultValue("")]
        public string DelAddress1 { get; set; }

        [DefaultValue("")]
        public string DelAddress2 { get; set; }

        [DefaultValue("")]
        public string DelAddress3 { get; set; }

        [DefaultValue("")]
        public string DelAddress4 { get; set; }

        [DefaultValue("")]
        public string DelAddress5 { get; set; }

        [DefaultValue("")]
        public string DelContactName { get; set; }

        [DefaultValue("")]
        public string DelFax { get; set; }

        [DefaultValue("")]
        public string DelName { get; set; }

        [DefaultValue("")]
        public string DelTelephone { get; set; }

        /// <summary>
        /// Stored as a short flag. It is omitted while 0, so only a non-zero value shows up in the
        /// export.
        /// </summary>
        [DefaultValue(0)]
        public short DeletedFlag { get; set; }

        [DefaultValue(0)]
        public short DeptNumber { get; set; }

        /// <summary>
        /// CustomField1 to CustomField15 have no indexed helpers and are reached only by their own
        /// names.
        /// </summary>
        [DefaultValue("")]
        public string CustomField1 { get; set; }

        [DefaultValue("")]
        public string CustomField2 { get; set; }

        [DefaultValue("")]
        public string CustomField3 { get; set; }

        [DefaultValue("")]
        public string CustomField4 { get; set; }

        [DefaultValue("")]
        public string CustomField5 { get; set; }

        [DefaultValue("")]
        public string CustomField6 { get; set; }

        [DefaultValue("")]
        public string CustomField7 { get; set; }

        [DefaultValue("")]
        public string CustomField8 { get; set; }

        [DefaultValue("")]
        public string CustomField9 { get; set; }

        [DefaultValue("")]
        public string CustomField10 { get; set; }

        [DefaultValue("")]
        public string CustomField11 { get; set; }

        [DefaultValue("")]
        public string CustomField12 { get; set; }

        [DefaultValue("")]
        public string CustomField13 { get; set; }

        [DefaultValue("")]
        public string CustomField14 { get; set; }

        [DefaultValue("")]
        public string CustomField15 { get; set; }

        [DefaultValue(0)]
        public double DiscountRate { get; set; }

        [DefaultValue(0)]
        public byte DiscountType { get; set; }

        [DefaultValue("")]
        public string DunsNumber { get; set; }

        [DefaultValue("")]
        public string EMail { get; set; }

        [DefaultValue("")]
        public string EcCode { get; set; }

        /// <summary>
        /// An int with a default of 0, so it is written only when set to a non-zero value.
        /// </summary>
        [DefaultValue(0)]
        public int ExternalUsage { get; set; }

        [DefaultValue("")]
        public string Fax { get; set; }

        [DefaultValue(0)]
        public int FirstHeader { get; set; }

        /// <summary>
        /// Unset dates equal DateTime.MinValue and are skipped, like the other date fields.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime FirstInvoice { get; set; }

        [DefaultValue(0)]
        public double ForeignCurrencyBalance { get; set; }

        [DefaultValue(0)]
        public short GiftAidEnabled { get; set; }

        [DefaultValue(0)]
        public short HoldMail { get; set; }

        [DefaultValue(0)]
        public short Inactive { get; set; }

        [DefaultValue(0)]
        public double InvoiceBf { get; set; }

        [DefaultValue(0)]
        public double InvoiceCf { get; set; }

        /// <summary>
        /// Reads InvoiceMth1 to InvoiceMth12 by index through the inherited helper and returns the
        /// value as a double.
        /// </summary>
        public double GetInvoiceMth(int index)
        {
            return GetProperty(this, "InvoiceMth" + index);
        }

        [DefaultValue(0)]
        public double InvoiceMth1 { get; set; }

        /// <summary>
        /// Sets one monthly invoice total by name, so index 7 updates InvoiceMth7.
        /// </summary>
        public void SetInvoiceMth(int index, double value)
        {
            SetProperty(this, "InvoiceMth" + index, value);
        }

        [DefaultValue(0)]
        public double InvoiceMth10 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth11 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth12 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth2 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth3 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth4 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth5 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth6 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth7 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth8 { get; set; }

        [DefaultValue(0)]
        public double InvoiceMth9 { get; set; }

        /// <summary>
        /// Omitted while it still equals DateTime.MinValue.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime LastCreditRev { get; set; }

        [DefaultValue(0)]
        public int LastHeader { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime LastInvDate { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime LastPayDate { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime LastUpdated { get; set; }

        /// <summary>
        /// Held as an int unlike its DateTime neighbours, so the value 0 rather than
        /// DateTime.MinValue is what keeps it out of the XML.
        /// </summary>
        [DefaultValue(0)]
        public int MemberReminderDate { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime MemberRenewalDate { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime MemberSince { get; set; }

        /// <summary>
        /// Plain int with a default of 0, suppressed in the output until a non-zero offset is
        /// assigned.
        /// </summary>
        [DefaultValue(0)]
        public int MemoOffset { get; set; }

        [DefaultValue(0)]
        public int MemoSize { get; set; }

        [DefaultValue(0)]
        public int Modify { get; set; }

        [DefaultValue("")]
        public string Name { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime NextCreditRev { get; set; }

        [DefaultValue(0)]
        public int NoOfHeader { get; set; }

        [DefaultValue(0)]
        public byte OverrideProductNominal { get; set; }

        [DefaultValue(0)]
        public byte OverrideProductTax { get; set; }

        [DefaultValue(0)]
        public double PaymentBf { get; set; }

        [DefaultValue(0)]
        public double PaymentCf { get; set; }

        [DefaultValue(0)]
        public short PaymentDueDays { get; set; }

        /// <summary>
        /// Maps index 1 to 12 onto PaymentMth1 to PaymentMth12 by name and returns the value as a
        /// double.
        /// </summary>
        public double GetPaymentMth(int index)
        {
            return GetProperty(this, "PaymentMth" + index);
        }

        [DefaultValue(0)]
        public double PaymentMth1 { get; set; }

        /// <summary>
        /// Counterpart of GetPaymentMth, writing a double into the named monthly slot.
        /// </summary>
        public void SetPaymentMth(int index, double value)
        {
            SetProperty(this, "PaymentMth" + index, value);
        }

        [DefaultValue(0)]
        public double PaymentMth10 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth11 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth12 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth2 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth3 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth4 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth5 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth6 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth7 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth8 { get; set; }

        [DefaultValue(0)]
        public double PaymentMth9 { get; set; }

        [DefaultValue(0)]
        public int PaymentType { get; set; }

        [DefaultValue("")]
        public string PriceListRef { get; set; }

        [DefaultValue(0)]
        public double PriorYear { get; set; }

        [DefaultValue(0)]
        public short PriorityTrader { get; set; }

        [DefaultValue(0)]
        public double ReceiptBf { get; set; }

        [DefaultValue(0)]
        public double ReceiptCf { get; set; }

        /// <summary>
        /// Maps index 1 to 12 onto ReceiptMth1 to ReceiptMth12. These properties are declared in
        /// numeric order, so their elements come out 1 to 12, unlike the credit, invoice and
        /// payment groups.
        /// </summary>
        public double GetReceiptMth(int index)
        {
            return GetProperty(this, "ReceiptMth" + index);
        }

        [DefaultValue(0)]
        public double ReceiptMth1 { get; set; }

        /// <summary>
        /// Writes one monthly receipt total by built name, using the same index range as the
        /// getter.
        /// </summary>
        public void SetReceiptMth(int index, double value)
        {
            SetProperty(this, "ReceiptMth" + index, value);
        }

        [DefaultValue(0)]
        public double ReceiptMth2 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth3 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth4 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth5 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth6 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth7 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth8 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth9 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth10 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth11 { get; set; }

        [DefaultValue(0)]
        public double ReceiptMth12 { get; set; }

        /// <summary>
        /// Unset creation dates equal DateTime.MinValue and are not written.
        /// </summary>
        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordCreateDate { get; set; }

        [DefaultValue(0)]
        public short RecordDeleted { get; set; }

        [DefaultValue(typeof(DateTime), "0001-01-01T00:00:00")]
        public DateTime RecordModifyDate { get; set; }

        [DefaultValue("")]
        public string SalesRep { get; set; }

        [DefaultValue(0)]
        public short SendInvoicesElectronically { get; set; }

        [DefaultValue(0)]
        public short SendLettersElectronically { get; set; }

        [DefaultValue(0)]
        public double SettlementDiscRate { get; set; }

        [DefaultValue(0)]
        public short SettlementDueDays { get; set; }

        /// <summary>
        /// CustomLabel1 to CustomLabel15 run in parallel with the custom fields but likewise have
        /// no indexed access.
        /// </summary>
        [DefaultValue("")]
        public string CustomLabel1 { get; set; }

        [DefaultValue("")]
        public string CustomLabel2 { get; set; }

        [DefaultValue("")]
        public string CustomLabel3 { get; set; }

        [DefaultValue("")]
        public string CustomLabel4 { get; set; }

        [DefaultValue("")]
        public string CustomLabel5 { get; set; }

        [DefaultValue("")]
        public string CustomLabel6 { get; set; }

        [DefaultValue("")]
        public string CustomLabel7 { get; set; }

        [DefaultValue("")]
        public string CustomLabel8 { get; set; }

        [DefaultValue("")]
        public string CustomLabel9 { get; set; }

        [DefaultValue("")]
        public string CustomLabel10 { get; set; }

        [DefaultValue("")]
        public string CustomLabel11 { get; set; }

        [DefaultValue("")]
        public string CustomLabel12 { get; set; }

        [DefaultValue("")]
        public string CustomLabel13 { get; set; }

        [DefaultValue("")]
        public string CustomLabel14 { get; set; }

        [DefaultValue("")]
        public string CustomLabel15 { get; set; }

        [DefaultValue("")]
        public string Telephone { get; set; }

        [DefaultValue("")]
        public string Telephone2 { get; set; }

        [DefaultValue("")]
        public string Terms { get; set; }

        [DefaultValue(0)]
        public short TermsAgreedFlag { get; set; }

        [DefaultValue("")]
        public string TradeContact { get; set; }

        [DefaultValue(0)]
        public double TurnoverMtd { get; set; }

        [DefaultValue(0)]
        public double TurnoverYtd { get; set; }

        [DefaultValue("")]
        public string VatRegNumber { get; set; }

        /// <summary>
        /// The last exported member. Like the other string fields it is dropped from the output
        /// when empty and comes back null when absent.
        /// </summary>
        [DefaultValue("")]
        public string Www { get; set; }
    }
}
