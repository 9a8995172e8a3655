/*
 * Describes one customer record as XML for XmlSerializer, with the root element named Customer.
 * Id, ExpRef and BalanceTransactionsExported are written as attributes of that root. Every other
 * property declared here becomes a child element. Most members carry a DefaultValue, and the
 * serializer leaves a member out while it still equals that default, such as an empty string or
 * DateTime.MinValue. Numbered families such as Address1–5 or CreditMth1–12 get a Get/Set pair that
 * builds the property name from a prefix plus an index and passes it to the inherited GetProperty
 * and SetProperty helpers, so callers can loop over a family instead of naming each member.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System;
	using System.Xml.Serialization;


  /// <summary>
  /// Names the root element Customer, so an instance serialized on its own comes out as Customer,
  /// not as an element named after the class. The property names below are used as attribute and
  /// element names unchanged. Renaming a property changes the XML, and files written with the old
  /// name would load with that value left unset, because the serializer ignores unknown elements.
  /// </summary>
  [XmlRoot("Customer")]
  public class ExpCustomer : ExpBase
  {

		/// <summary>
		/// Written as an attribute of the root element. It has no DefaultValue, so it is emitted on
		/// every record, even when it is 0.
		/// </summary>
		[XmlAttribute]
		public int Id { get; set; }

		/// <summary>
		/// An empty or null ExpRef is left out of the output. Reading XML without the attribute
		/// leaves the property null rather than "", because DefaultValue only steers serialization
		/// and never assigns the property. The same holds for every string member below that is
		/// marked with an empty default, so code comparing against "" must allow for null.
		/// </summary>
		[XmlAttribute]
		[System.ComponentModel.DefaultValue("")]
		public string ExpRef { get; set; }

		/// <summary>
		/// Held as a string rather than a flag, so any assigned text is written verbatim into the
		/// attribute. It follows the same omit-when-empty rule as ExpRef.
		/// </summary>
		[XmlAttribute]
		[System.ComponentModel.DefaultValue("")]
		public string BalanceTransactionsExported { get; set; }

		/// <summary>
		/// From here on, members without XmlAttribute are serialized as child elements named after
		/// the property, each one skipped while it equals its declared default.
		/// </summary>
		[System.ComponentModel.DefaultValue("")]
		public string Memo { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string AccountManager { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public byte AccountOnHold { get; set; }

		/// <summary>
		/// The default string parses to DateTime.MinValue, the value an unassigned DateTime
		/// property holds, so dates that were never set are dropped from the output. A date
		/// explicitly set to that instant is dropped too, and on reading, an absent element yields
		/// MinValue again.
		/// </summary>
		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime AccountOpened { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string AccountNumber { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string AccountRef { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short AccountStatus { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string AccountTypeName { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short AccountType { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short AccountTypeCustomer { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short AccountTypeDonor { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short AccountTypeMember { get; set; }

		/// <summary>
		/// Builds the member name from the prefix and the index, so index 2 reads Address2. Only 1
		/// to 5 match a declared AddressN; a value such as 0 or 6 names no property of this class.
		/// The lookup itself is done by the inherited GetProperty.
		/// </summary>
		public string GetAddress(int index)
                {
                  return GetProperty(this, "Address" + index);
                }

		/// <summary>
		/// Uses the same name scheme as GetAddress, so SetAddress(5, x) followed by GetAddress(5)
		/// touches the same Address5 member. A loop from 1 to 5 covers the whole family.
		/// </summary>
		public void SetAddress(int index, string value)
                {
                    SetProperty(this, "Address" + index, value);
                }

		[System.ComponentModel.DefaultValue("")]
		public string Address1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Address2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Address3 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Address4 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Address5 { get; set; }

		/// <summary>
		/// Same pattern as GetAddress, but this family has only three members, so valid indexes are
		/// 1 to 3. Reusing the address loop bound of 5 would ask for Analysis4 and Analysis5, which
		/// are not declared here.
		/// </summary>
		public string GetAnalysis(int index)
                {
                  return GetProperty(this, "Analysis" + index);
                }

		public void SetAnalysis(int index, string value)
                {
                    SetProperty(this, "Analysis" + index, value);
                }

		[System.ComponentModel.DefaultValue("")]
		public string Analysis1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Analysis2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Analysis3 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double AveragePayDays { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short Bacs { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BacsReference { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double Balance { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAccountName { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAccountNumber { get; set; }

		/// <summary>
		/// Indexes 1 to 3 map onto BankAdditionalRef1 to BankAdditionalRef3 by appending the number
		/// to the prefix.
		/// </summary>
		public string GetBankAdditionalRef(int index)
                {
                  return GetProperty(this, "BankAdditionalRef" + index);
                }

		public void SetBankAdditionalRef(int index, string value)
                {
                    SetProperty(this, "BankAdditionalRef" + index, value);
                }

		[System.ComponentModel.DefaultValue("")]
		public string BankAdditionalRef1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAdditionalRef2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAdditionalRef3 { get; set; }

		/// <summary>
		/// A family separate from Address1 to Address5: "BankAddress" + 1 gives BankAddress1. Both
		/// helpers can therefore take the same index range without touching each other's members.
		/// </summary>
		public string GetBankAddress(int index)
                {
                  return GetProperty(this, "BankAddress" + index);
                }

		public void SetBankAddress(int index, string value)
                {
                    SetProperty(this, "BankAddress" + index, value);
                }

		[System.ComponentModel.DefaultValue("")]
		public string BankAddress1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAddress2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAddress3 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAddress4 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankAddress5 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankBicswift { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankIban { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankName { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankRollNumber { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BankSortCode { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string BuildSocietyRef { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short BuildingSociety { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short CanApplyCharges { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string ContactName { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CountryCode { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short CreditAppReceived { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime CreditAppliedFor { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditBf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short CreditBureau { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CreditCardNo { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditCf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditLimit { get; set; }

		/// <summary>
		/// Returns a double and takes indexes 1 to 12. Because the member is found by its composed
		/// name, index 10 gives "CreditMth10" no matter where that property is declared.
		/// </summary>
		public double GetCreditMth(int index)
                {
                  return GetProperty(this, "CreditMth" + index);
                }

		public void SetCreditMth(int index, double value)
                {
                    SetProperty(this, "CreditMth" + index, value);
                }
		/// <summary>
		/// The twelve properties are declared in the order 1, 10, 11, 12, then 2 to 9. The indexed
		/// accessors do not depend on this order, but anything that walks the properties as
		/// declared sees this sequence.
		/// </summary>
		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth1 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth10 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth11 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth12 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth2 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth3 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth4 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth5 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth6 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth7 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth8 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double CreditMth9 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short CreditPosition { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CreditReference { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public byte Currency { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CurrencyISOCode { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime DateCreditAppReceived { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime DeclarationValidFrom { get; set; }

		/// <summary>
		/// Unlike its neighbours, it has no DefaultValue. Any non-null value, an empty string
		/// included, is written as an element; only null is left out.
		/// </summary>
		public string DefNomCode { get; set; }

		/// <summary>
		/// With no DefaultValue, this short is written on every record, including a 0 that the
		/// zero-defaulted members would suppress.
		/// </summary>
		public short DefTaxCode { get; set; }

		/// <summary>
		/// The delivery address family is built the same way over indexes 1 to 5: index 4 gives
		/// DelAddress4.
		/// </summary>
		public string GetDelAddress(int index)
                {
                  return GetProperty(this, "DelAddress" + index);
                }

		public void SetDelAddress(int index, string value)
                {
                    SetProperty(this, "DelAddress" + index, value);
                }

		[System.ComponentModel.DefaultValue("")]
		public string DelAddress1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelAddress2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelAddress3 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelAddress4 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelAddress5 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelContactName { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelFax { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelName { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DelTelephone { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short DeletedFlag { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short DeptNumber { get; set; }

		/// <summary>
		/// CustomField1 to CustomField15 have no indexed accessor pair, so a caller must name each
		/// one or compose the name itself.
		/// </summary>
		[System.ComponentModel.DefaultValue("")]
		public string CustomField1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField3 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField4 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField5 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField6 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField7 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField8 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField9 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField10 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField11 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField12 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField13 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField14 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomField15 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double DiscountRate { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public byte DiscountType { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string DunsNumber { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string EMail { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string EcCode { get; set; }

		/// <summary>
		/// Int members with a zero default, such as this one and FirstHeader, LastHeader and
		/// NoOfHeader, are omitted while they hold 0. An absent element reads back as 0, so the
		/// value still round-trips.
		/// </summary>
		[System.ComponentModel.DefaultValue(0)]
		public int ExternalUsage { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Fax { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int FirstHeader { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime FirstInvoice { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ForeignCurrencyBalance { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short GiftAidEnabled { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short HoldMail { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short Inactive { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceBf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceCf { get; set; }

		/// <summary>
		/// Indexes 1 to 12 map to InvoiceMth1 to InvoiceMth12. Unlike the CreditMth block, these
		/// properties are declared in numeric order.
		/// </summary>
		public double GetInvoiceMth(int index)
                {
                  return GetProperty(this, "InvoiceMth" + index);
                }

		public void SetInvoiceMth(int index, double value)
                {
                    SetProperty(this, "InvoiceMth" + index, value);
                }
		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth1 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth2 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth3 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth4 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth5 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth6 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth7 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth8 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth9 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth10 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth11 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double InvoiceMth12 { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime LastCreditRev { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int LastHeader { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime LastInvDate { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime LastPayDate { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime LastUpdated { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int MemberReminderDate { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime MemberRenewalDate { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime MemberSince { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int MemoOffset { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int MemoSize { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int Modify { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Name { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime NextCreditRev { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int NoOfHeader { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public byte OverrideProductTax { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentBf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentCf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short PaymentDueDays { get; set; }

		/// <summary>
		/// Takes indexes 1 to 12, as InvoiceMth does; SetPaymentMth(12, v) writes PaymentMth12.
		/// </summary>
		public double GetPaymentMth(int index)
                {
                  return GetProperty(this, "PaymentMth" + index);
                }

		public void SetPaymentMth(int index, double value)
                {
                    SetProperty(this, "PaymentMth" + index, value);
                }
		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth1 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth2 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth3 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth4 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth5 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth6 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth7 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth8 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth9 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth10 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth11 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PaymentMth12 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public int PaymentType { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string PriceListRef { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double PriorYear { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short PriorityTrader { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptBf { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptCf { get; set; }

		/// <summary>
		/// The last of the monthly families, again using indexes 1 to 12 over ReceiptMth1 to
		/// ReceiptMth12.
		/// </summary>
		public double GetReceiptMth(int index)
                {
                  return GetProperty(this, "ReceiptMth" + index);
                }

		public void SetReceiptMth(int index, double value)
                {
                    SetProperty(this, "ReceiptMth" + index, value);
                }
		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth1 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth2 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth3 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth4 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth5 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth6 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth7 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth8 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth9 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth10 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth11 { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double ReceiptMth12 { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime RecordCreateDate { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short RecordDeleted { get; set; }

		[System.ComponentModel.DefaultValue(typeof(System.DateTime), "0001-01-01T00:00:00")]
		public System.DateTime RecordModifyDate { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string SalesRep { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short SendInvoicesElectronically { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short SendLettersElectronically { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double SettlementDiscRate { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short SettlementDueDays { get; set; }

		/// <summary>
		/// CustomLabel1 to CustomLabel15 follow the same numbering as CustomField1 to CustomField15
		/// and, like them, have no indexed accessor.
		/// </summary>
		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel1 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel3 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel4 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel5 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel6 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel7 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel8 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel9 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel10 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel11 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel12 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel13 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel14 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string CustomLabel15 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Telephone { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Telephone2 { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string Terms { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public short TermsAgreedFlag { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string TradeContact { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double TurnoverMtd { get; set; }

		[System.ComponentModel.DefaultValue(0)]
		public double TurnoverYtd { get; set; }

		[System.ComponentModel.DefaultValue("")]
		public string VatRegNumber { get; set; }

		/// <summary>
		/// The last element member. Any property added after it follows the same rules: it is
		/// serialized as an element unless marked XmlAttribute, and it is skipped at its default
		/// only if it is given a DefaultValue.
		/// </summary>
		[System.ComponentModel.DefaultValue("")]
		public string Www { get; set; }
  }
}
