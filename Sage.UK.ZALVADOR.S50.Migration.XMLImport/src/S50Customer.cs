/*
 * Wraps one sales ledger record as a customer object that XML can be mapped onto. Each typed
 * property reads or writes one named record field through the base class's GetField and SetField.
 * System.Xml.Serialization attributes bind element and attribute names to members. The expected
 * order is OpenResources once, then for each customer: construct (which starts a new record in add
 * mode), set properties, and call Update; ReleaseResources comes last. Numbered fields can also be
 * reached by index through Get/Set pairs that build the property name as a string. A few setters
 * alter values: AccountRef also fills ExpRef, ContactName and Analysis2 are shortened, and
 * Inactive narrows to a signed byte.
 */
using System;
using FenveTec;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// With this attribute the root element is matched by the name Customer rather than by the
    /// class name, so a Customer element binds to this type when it is read as a root.
    /// </summary>
    [XmlRoot("Customer")]
    public class S50Customer : S50RecordBase
    {
        /// <summary>
        /// The sales record that each new account is added to. It is assigned once in the
        /// constructor and never replaced, so AddNew and Update on one instance always reach the
        /// same record.
        /// </summary>
        private readonly SalesRecord _object;

        /// <summary>
        /// Starts false and is set true by the first Dispose call; later calls leave it true.
        /// </summary>
        private bool _disposed;

        #region Disposal and Class Administrivia (Done)

        /// <summary>
        /// This class holds no resources of its own to free; it marks itself disposed and leaves
        /// the record cleanup to the base class, which runs on every call.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }
            _disposed = true;
            // The disposing flag is passed on unchanged, so the base class sees the same
            // explicit-or-finalizer distinction that the caller made.
            base.Dispose(disposing);
        }

        /// <summary>
        /// Read from an attribute on the customer element rather than from a child element.
        /// </summary>
        [System.Xml.Serialization.XmlAttribute]
        public int Id { get; set; }
        
        /// <summary>
        /// The actual account reference attached to a ledger record - i.e.
        /// the account reference that the user enters in Sage 50.
        /// </summary>
        [XmlIgnore]
        public string ExpRef { get; set; }

        #endregion //Disposal

        #region Construction (Done)
        /// <summary>
        /// If System.Xml.Serialization builds the object, this public parameterless constructor
        /// runs first. The property setters then write the XML values into the record that AddNew
        /// has just started.
        /// </summary>
        public S50Customer()
        {
            // The record object is created before AddNew runs, because AddNew forwards to it;
            // reversing these two steps would call through a null record.
            _object = (SalesRecord)CreateRecordBaseObject("SalesRecord");
            // Every new instance starts a fresh record in add mode, so values set through the
            // properties go into a new account until Update is called.
            AddNew();
        }

        /// <summary>
        /// The reader is passed by reference so the caller's reader is left positioned after the
        /// customer element that was read.
        /// </summary>
        public static S50Customer FromXml(ref System.Xml.XmlReader reader)
        {
            XMLBase xmlBase = new XMLBase();
            // A fresh XMLBase is made on each call, so no instance state carries from one customer
            // to the next. The type argument fixes the result type, so the caller needs no cast.
            return xmlBase.FromXml<S50Customer>(ref reader);
        }

        #endregion //Construction

        #region Resources (Done)

        /// <summary>
        /// Shared by every customer instance, so opening and releasing apply to the whole import
        /// rather than to one record.
        /// </summary>
        private static SDOFileResourceManager _rm;

        /// <summary>
        /// A new array is returned on each call, so a caller that changes the list cannot alter the
        /// files opened for later customers.
        /// </summary>
        public static string[] FileResources { get { return new[] { "ControlData", "SetupData", "SalesData", "SalesIndex" }; } }

        /// <summary>
        /// Opens the data files the sales record needs and keeps the manager in the shared field;
        /// call it once before creating or updating customers and pair it with ReleaseResources.
        /// </summary>
        public static bool OpenResources()
        {
            // The out argument overwrites the shared field. Calling this twice without
            // ReleaseResources in between leaves only the second manager stored for release.
            return S50Base.OpenResources(out _rm, FileResources);
        }

        /// <summary>
        /// Releases whatever manager the last OpenResources call stored; it relies on OpenResources
        /// having run first.
        /// </summary>
        public static bool ReleaseResources()
        {
            // The field is not cleared afterwards, so it still refers to the released manager
            // until OpenResources runs again.
            return S50Base.ReleaseResources(_rm);
        }

        /// <summary>
        /// Returns the record's own success flag; a false result means no new record is ready for
        /// the field setters.
        /// </summary>
        public Boolean AddNew() { return _object.AddNew(); }
        /// <summary>
        /// Writes the current field values to the ledger and returns the record's success flag;
        /// nothing set through the properties is saved until this is called.
        /// </summary>
        public Boolean Update() { return _object.Update(); }



        /// <summary>
        /// Held on this object only; it is not written to a record field here.
        /// </summary>
        public string Memo { get; set; }

        #endregion //Resources

        #region Properties & Accessors

        /// <summary>
        /// Held on this object only; it is not written to a record field here.
        /// </summary>
        public string BalanceTransactionsExported { get; set; }

        /// <summary>
        /// Each accessor below reads and writes the named field of the current sales record; the
        /// getter's cast must match the field's stored type or it throws at run time.
        /// </summary>
        public string AccountManager { get { return (string)GetField("ACCOUNT_MANAGER"); } set { SetField("ACCOUNT_MANAGER", value); } }

        /// <summary>
        /// The getter unboxes to byte, so the field must come back as a boxed byte. A boxed Int16
        /// holding 1 would throw InvalidCastException here rather than convert.
        /// </summary>
        public byte AccountOnHold { get { return (byte)GetField("ACCOUNT_ON_HOLD"); } set { SetField("ACCOUNT_ON_HOLD", value); } }

        public DateTime AccountOpened { get { return (DateTime)GetField("ACCOUNT_OPENED"); } set { SetField("ACCOUNT_OPENED", value); } }

        /// <summary>
        /// The setter writes the field and then copies the same value into ExpRef. ExpRef carries
        /// XmlIgnore, so within this class this setter is what fills it, and the ContactName
        /// warning reads it.
        /// </summary>
        public string AccountRef { get { return (string)GetField("ACCOUNT_REF"); } set { SetField("ACCOUNT_REF", value); ExpRef = value; } }

        /// <summary>
        /// This Int16 property and the ones like it pass a boxed Int16 to SetField, so the record
        /// receives that exact type and not an int.
        /// </summary>
        public Int16 AccountStatus { get { return (Int16)GetField("ACCOUNT_STATUS"); } set { SetField("ACCOUNT_STATUS", value); } }

        public Int16 AccountType { get { return (Int16)GetField("ACCOUNT_TYPE"); } set { SetField("ACCOUNT_TYPE", value); } }

        /// <summary>
        /// AccountTypeCustomer, AccountTypeDonor and AccountTypeMember are three separate fields.
        /// Each is written on its own, and none is derived from AccountType.
        /// </summary>
        public Int16 AccountTypeCustomer { get { return (Int16)GetField("ACCOUNT_TYPE_CUSTOMER"); } set { SetField("ACCOUNT_TYPE_CUSTOMER", value); } }

        public Int16 AccountTypeDonor { get { return (Int16)GetField("ACCOUNT_TYPE_DONOR"); } set { SetField("ACCOUNT_TYPE_DONOR", value); } }

        public Int16 AccountTypeMember { get { return (Int16)GetField("ACCOUNT_TYPE_MEMBER"); } set { SetField("ACCOUNT_TYPE_MEMBER", value); } }

        /// <summary>
        /// The index is joined to the property name, so 1 reads Address1 and 5 reads Address5; an
        /// index outside 1..5 names no property.
        /// </summary>
        public String GetAddress(Int32 index) { return (String)GetProperty(this, "Address" + index); }
        /// <summary>
        /// SetAddress(2, v) builds the name Address2, so the value ends up in the ADDRESS_2 field
        /// through that property's setter.
        /// </summary>
        public void SetAddress(Int32 index, string value) { SetProperty(this, "Address" + index, value); }

        /// <summary>
        /// Field names are spelled out per property and follow no single rule. Address1 uses
        /// ADDRESS_1 with an underscore before the digit, while BankAdditionalRef1 and CreditMth1
        /// use BANK_ADDITIONAL_REF1 and CREDIT_MTH1 without one. Each literal has to match the
        /// record's own spelling.
        /// </summary>
        public string Address1 { get { return (string)GetField("ADDRESS_1"); } set { SetField("ADDRESS_1", value); } }

        public string Address2 { get { return (string)GetField("ADDRESS_2"); } set { SetField("ADDRESS_2", value); } }

        public string Address3 { get { return (string)GetField("ADDRESS_3"); } set { SetField("ADDRESS_3", value); } }

        public string Address4 { get { return (string)GetField("ADDRESS_4"); } set { SetField("ADDRESS_4", value); } }
        public string Address5 { get { return (string)GetField("ADDRESS_5"); } set { SetField("ADDRESS_5", value); } }

        /// <summary>
        /// An index of 2 routes through Analysis2, so the 30-character cut also applies when set by
        /// index.
        /// </summary>
        public String GetAnalysis(Int32 index) { return (String)GetProperty(this, "Analysis" + index); }
        /// <summary>
        /// Only indexes 1 to 3 name an analysis property in this class. SetAnalysis(4, v) builds
        /// Analysis4, and no property with that name is declared.
        /// </summary>
        public void SetAnalysis(Int32 index, string value) { SetProperty(this, "Analysis" + index, value); }

        public string Analysis1 { get { return (string)GetField("ANALYSIS_1"); } set { SetField("ANALYSIS_1", value); } }

        /// <summary>
        /// Only this analysis field is cut to its first 30 characters, with no warning; the other
        /// analysis fields pass their value through unchanged.
        /// </summary>
        public string Analysis2 { get { return (string)GetField("ANALYSIS_2"); } set { SetField("ANALYSIS_2", value.SafeSubstring(0, 30)); } }

        public string Analysis3 { get { return (string)GetField("ANALYSIS_3"); } set { SetField("ANALYSIS_3", value); } }

        /// <summary>
        /// Double fields like this one are unboxed as double, so a field that came back as float or
        /// decimal would fail the getter's cast.
        /// </summary>
        public double AveragePayDays { get { return (double)GetField("AVERAGE_PAY_DAYS"); } set { SetField("AVERAGE_PAY_DAYS", value); } }

        public Int16 Bacs { get { return (Int16)GetField("BACS"); } set { SetField("BACS", value); } }

        public string BacsReference { get { return (string)GetField("BACS_REFERENCE"); } set { SetField("BACS_REFERENCE", value); } }

        /// <summary>
        /// Writing Balance sets the stored figure directly. Nothing here derives it from the
        /// InvoiceMth, PaymentMth or other monthly fields.
        /// </summary>
        public double Balance { get { return (double)GetField("BALANCE"); } set { SetField("BALANCE", value); } }

        public string BankAccountName { get { return (string)GetField("BANK_ACCOUNT_NAME"); } set { SetField("BANK_ACCOUNT_NAME", value); } }

        public string BankAccountNumber { get { return (string)GetField("BANK_ACCOUNT_NUMBER"); } set { SetField("BANK_ACCOUNT_NUMBER", value); } }

        /// <summary>
        /// Index 1..3 maps to BankAdditionalRef1..3 by name.
        /// </summary>
        public String GetBankAdditionalRef(Int32 index) { return (String)GetProperty(this, "BankAdditionalRef" + index); }
        /// <summary>
        /// SetBankAdditionalRef(3, v) builds BankAdditionalRef3 and lands in BANK_ADDITIONAL_REF3;
        /// index 4 names no property.
        /// </summary>
        public void SetBankAdditionalRef(Int32 index, string value) { SetProperty(this, "BankAdditionalRef" + index, value); }

        public string BankAdditionalRef1 { get { return (string)GetField("BANK_ADDITIONAL_REF1"); } set { SetField("BANK_ADDITIONAL_REF1", value); } }

        public string BankAdditionalRef2 { get { return (string)GetField("BANK_ADDITIONAL_REF2"); } set { SetField("BANK_ADDITIONAL_REF2", value); } }

        public string BankAdditionalRef3 { get { return (string)GetField("BANK_ADDITIONAL_REF3"); } set { SetField("BANK_ADDITIONAL_REF3", value); } }

        /// <summary>
        /// Index 1..5 maps to BankAddress1..5 by name.
        /// </summary>
        public String GetBankAddress(Int32 index) { return (String)GetProperty(this, "BankAddress" + index); }
        /// <summary>
        /// Follows the same pattern as SetAddress: index 1 to 5 becomes BankAddress1 to
        /// BankAddress5, each writing its own BANK_ADDRESS field.
        /// </summary>
        public void SetBankAddress(Int32 index, string value) { SetProperty(this, "BankAddress" + index, value); }

        public string BankAddress1 { get { return (string)GetField("BANK_ADDRESS_1"); } set { SetField("BANK_ADDRESS_1", value); } }

        public string BankAddress2 { get { return (string)GetField("BANK_ADDRESS_2"); } set { SetField("BANK_ADDRESS_2", value); } }

        public string BankAddress3 { get { return (string)GetField("BANK_ADDRESS_3"); } set { SetField("BANK_ADDRESS_3", value); } }

        public string BankAddress4 { get { return (string)GetField("BANK_ADDRESS_4"); } set { SetField("BANK_ADDRESS_4", value); } }

        public string BankAddress5 { get { return (string)GetField("BANK_ADDRESS_5"); } set { SetField("BANK_ADDRESS_5", value); } }

        /// <summary>
        /// The bank fields from here down to BankSortCode store the given string unchanged, with no
        /// length cut or format check.
        /// </summary>
        public string BankBicswift { get { return (string)GetField("BANK_BICSWIFT"); } set { SetField("BANK_BICSWIFT", value); } }

        public string BankIban { get { return (string)GetField("BANK_IBAN"); } set { SetField("BANK_IBAN", value); } }

        public string BankName { get { return (string)GetField("BANK_NAME"); } set { SetField("BANK_NAME", value); } }

        public string BankRollNumber { get { return (string)GetField("BANK_ROLL_NUMBER"); } set { SetField("BANK_ROLL_NUMBER", value); } }

        public string BankSortCode { get { return (string)GetField("BANK_SORT_CODE"); } set { SetField("BANK_SORT_CODE", value); } }

        public string BuildSocietyRef { get { return (string)GetField("BUILD_SOCIETY_REF"); } set { SetField("BUILD_SOCIETY_REF", value); } }

        public Int16 BuildingSociety { get { return (Int16)GetField("BUILDING_SOCIETY"); } set { SetField("BUILDING_SOCIETY", value); } }

        public Int16 CanApplyCharges { get { return (Int16)GetField("CAN_APPLY_CHARGES"); } set { SetField("CAN_APPLY_CHARGES", value); } }

        public string ContactName
        {
            // Reads back the stored value, so after a 35-character name is set the getter returns
            // only its first 30 characters.
            get { return (string)GetField("CONTACT_NAME"); }
            set
            {
                // Contact names longer than 30 characters are cut to 30 and a warning is raised
                // against the sales ledger, naming this customer by ExpRef, which the AccountRef
                // setter sets (the account reference comes before the contact name in the file).
                string value2 = Safety.TruncateAndWarn(Common.StatusArea.SalesLedger, "Contact Name", value, 30, "Customer", this.ExpRef);
                // The shortened value2 is written rather than value, so the full original text is
                // not kept on this object. If AccountRef has not been set yet, ExpRef is still
                // null when the warning is built.
                SetField("CONTACT_NAME", value2);
            }
        }

        public string CountryCode { get { return (string)GetField("COUNTRY_CODE"); } set { SetField("COUNTRY_CODE", value); } }

        public Int16 CreditAppReceived { get { return (Int16)GetField("CREDIT_APP_RECEIVED"); } set { SetField("CREDIT_APP_RECEIVED", value); } }

        /// <summary>
        /// DateTime is a value type, so unboxing needs the field to come back as a boxed DateTime;
        /// a null result would throw NullReferenceException in the getter.
        /// </summary>
        public DateTime CreditAppliedFor { get { return (DateTime)GetField("CREDIT_APPLIED_FOR"); } set { SetField("CREDIT_APPLIED_FOR", value); } }

        public double CreditBf { get { return (double)GetField("CREDIT_BF"); } set { SetField("CREDIT_BF", value); } }

        public Int16 CreditBureau { get { return (Int16)GetField("CREDIT_BUREAU"); } set { SetField("CREDIT_BUREAU", value); } }

        public string CreditCardNo { get { return (string)GetField("CREDIT_CARD_NO"); } set { SetField("CREDIT_CARD_NO", value); } }

        public double CreditCf { get { return (double)GetField("CREDIT_CF"); } set { SetField("CREDIT_CF", value); } }

        public double CreditLimit { get { return (double)GetField("CREDIT_LIMIT"); } set { SetField("CREDIT_LIMIT", value); } }

        /// <summary>
        /// Index 1..12 maps to CreditMth1..12 by name, so index 10 reads CreditMth10 and not
        /// CreditMth1.
        /// </summary>
        public Double GetCreditMth(Int32 index) { return (Double)GetProperty(this, "CreditMth" + index); }
        /// <summary>
        /// The value is boxed as a double for SetProperty, which matches the double type of the
        /// CreditMth properties it reaches.
        /// </summary>
        public void SetCreditMth(Int32 index, double value) { SetProperty(this, "CreditMth" + index, value); }


        /// <summary>
        /// The twelve CreditMth properties are declared in the order 1, 10, 11, 12, then 2 onward.
        /// Index access goes by the built name, so this text order does not affect GetCreditMth or
        /// SetCreditMth.
        /// </summary>
        public double CreditMth1 { get { return (double)GetField("CREDIT_MTH1"); } set { SetField("CREDIT_MTH1", value); } }

        public double CreditMth10 { get { return (double)GetField("CREDIT_MTH10"); } set { SetField("CREDIT_MTH10", value); } }

        public double CreditMth11 { get { return (double)GetField("CREDIT_MTH11"); } set { SetField("CREDIT_MTH11", value); } }

        public double CreditMth12 { get { return (double)GetField("CREDIT_MTH12"); } set { SetField("CREDIT_MTH12", value); } }

        public double CreditMth2 { get { return (double)GetField("CREDIT_MTH2"); } set { SetField("CREDIT_MTH2", value); } }

        public double CreditMth3 { get { return (double)GetField("CREDIT_MTH3"); } set { SetField("CREDIT_MTH3", value); } }

        public double CreditMth4 { get { return (double)GetField("CREDIT_MTH4"); } set { SetField("CREDIT_MTH4", value); } }

        public double CreditMth5 { get { return (double)GetField("CREDIT_MTH5"); } set { SetField("CREDIT_MTH5", value); } }

        public double CreditMth6 { get { return (double)GetField("CREDIT_MTH6"); } set { SetField("CREDIT_MTH6", value); } }

        public double CreditMth7 { get { return (double)GetField("CREDIT_MTH7"); } set { SetField("CREDIT_MTH7", value); } }

        public double CreditMth8 { get { return (double)GetField("CREDIT_MTH8"); } set { SetField("CREDIT_MTH8", value); } }

        public double CreditMth9 { get { return (double)GetField("CREDIT_MTH9"); } set { SetField("CREDIT_MTH9", value); } }

        public Int16 CreditPosition { get { return (Int16)GetField("CREDIT_POSITION"); } set { SetField("CREDIT_POSITION", value); } }

        public string CreditReference { get { return (string)GetField("CREDIT_REFERENCE"); } set { SetField("CREDIT_REFERENCE", value); } }

        /// <summary>
        /// Currency is a byte field, so only values from 0 to 255 can be set through this property.
        /// </summary>
        public byte Currency { get { return (byte)GetField("CURRENCY"); } set { SetField("CURRENCY", value); } }

        public DateTime DateCreditAppReceived { get { return (DateTime)GetField("DATE_CREDIT_APP_RECEIVED"); } set { SetField("DATE_CREDIT_APP_RECEIVED", value); } }

        public DateTime DeclarationValidFrom { get { return (DateTime)GetField("DECLARATION_VALID_FROM"); } set { SetField("DECLARATION_VALID_FROM", value); } }

        public string DefNomCode { get { return (string)GetField("DEF_NOM_CODE"); } set { SetField("DEF_NOM_CODE", value); } }

        /// <summary>
        /// DefTaxCode is held as Int16, while DefNomCode above is a string.
        /// </summary>
        public Int16 DefTaxCode { get { return (Int16)GetField("DEF_TAX_CODE"); } set { SetField("DEF_TAX_CODE", value); } }

        /// <summary>
        /// Index 1..5 maps to DelAddress1..5 by name.
        /// </summary>
        public String GetDelAddress(Int32 index) { return (String)GetProperty(this, "DelAddress" + index); }
        /// <summary>
        /// Index 1 to 5 becomes DelAddress1 to DelAddress5, writing DEL_ADDRESS_1 to DEL_ADDRESS_5
        /// through those setters.
        /// </summary>
        public void SetDelAddress(Int32 index, string value) { SetProperty(this, "DelAddress" + index, value); }

        public string DelAddress1 { get { return (string)GetField("DEL_ADDRESS_1"); } set { SetField("DEL_ADDRESS_1", value); } }

        public string DelAddress2 { get { return (string)GetField("DEL_ADDRESS_2"); } set { SetField("DEL_ADDRESS_2", value); } }

        public string DelAddress3 { get { return (string)GetField("DEL_ADDRESS_3"); } set { SetField("DEL_ADDRESS_3", value); } }

        public string DelAddress4 { get { return (string)GetField("DEL_ADDRESS_4"); } set { SetField("DEL_ADDRESS_4", value); } }

        public string DelAddress5 { get { return (string)GetField("DEL_ADDRESS_5"); } set { SetField("DEL_ADDRESS_5", value); } }

        public string DelContactName { get { return (string)GetField("DEL_CONTACT_NAME"); } set { SetField("DEL_CONTACT_NAME", value); } }

        public string DelFax { get { return (string)GetField("DEL_FAX"); } set { SetField("DEL_FAX", value); } }

        public string DelName { get { return (string)GetField("DEL_NAME"); } set { SetField("DEL_NAME", value); } }

        public string DelTelephone { get { return (string)GetField("DEL_TELEPHONE"); } set { SetField("DEL_TELEPHONE", value); } }

        /// <summary>
        /// DeletedFlag and RecordDeleted further down are two distinct fields; setting one does not
        /// change the other here.
        /// </summary>
        public Int16 DeletedFlag { get { return (Int16)GetField("DELETED_FLAG"); } set { SetField("DELETED_FLAG", value); } }

        public Int16 DeptNumber { get { return (Int16)GetField("DEPT_NUMBER"); } set { SetField("DEPT_NUMBER", value); } }

        public double DiscountRate { get { return (double)GetField("DISCOUNT_RATE"); } set { SetField("DISCOUNT_RATE", value); } }

        public byte DiscountType { get { return (byte)GetField("DISCOUNT_TYPE"); } set { SetField("DISCOUNT_TYPE", value); } }

        public string DunsNumber { get { return (string)GetField("DUNS_NUMBER"); } set { SetField("DUNS_NUMBER", value); } }

        public string EMail { get { return (string)GetField("E_MAIL"); } set { SetField("E_MAIL", value); } }

        public string EcCode { get { return (string)GetField("EC_CODE"); } set { SetField("EC_CODE", value); } }

        /// <summary>
        /// The int properties unbox as Int32, so the field must come back as a boxed int and not as
        /// an Int16 or a long.
        /// </summary>
        public int ExternalUsage { get { return (int)GetField("EXTERNAL_USAGE"); } set { SetField("EXTERNAL_USAGE", value); } }

        public string Fax { get { return (string)GetField("FAX"); } set { SetField("FAX", value); } }

        public int FirstHeader { get { return (int)GetField("FIRST_HEADER"); } set { SetField("FIRST_HEADER", value); } }

        public DateTime FirstInvoice { get { return (DateTime)GetField("FIRST_INVOICE"); } set { SetField("FIRST_INVOICE", value); } }

        public Int16 GiftAidEnabled { get { return (Int16)GetField("GIFT_AID_ENABLED"); } set { SetField("GIFT_AID_ENABLED", value); } }

        public Int16 HoldMail { get { return (Int16)GetField("HOLD_MAIL"); } set { SetField("HOLD_MAIL", value); } }

        /// <summary>
        /// The field is stored as a signed byte while the property is Int16, so values outside
        /// -128..127 overflow on the cast in the setter rather than being stored whole.
        /// </summary>
        public Int16 Inactive { get { return (SByte)GetField("INACTIVE_FLAG"); } set { SetField("INACTIVE_FLAG", (SByte)value); } }

        public double InvoiceBf { get { return (double)GetField("INVOICE_BF"); } set { SetField("INVOICE_BF", value); } }

        public double InvoiceCf { get { return (double)GetField("INVOICE_CF"); } set { SetField("INVOICE_CF", value); } }

        /// <summary>
        /// Index 1..12 maps to InvoiceMth1..12 by name.
        /// </summary>
        public double GetInvoiceMth(Int32 index) { return (Double)GetProperty(this, "InvoiceMth" + index); }
        /// <summary>
        /// SetInvoiceMth(12, v) builds InvoiceMth12 and writes INVOICE_MTH12; indexes outside 1 to
        /// 12 name no property.
        /// </summary>
        public void SetInvoiceMth(Int32 index, double value) { SetProperty(this, "InvoiceMth" + index, value); }

        /// <summary>
        /// Unlike CreditMth, these twelve are declared in numeric order. Their field names again
        /// have no underscore before the digit.
        /// </summary>
        public double InvoiceMth1 { get { return (double)GetField("INVOICE_MTH1"); } set { SetField("INVOICE_MTH1", value); } }

        public double InvoiceMth2 { get { return (double)GetField("INVOICE_MTH2"); } set { SetField("INVOICE_MTH2", value); } }

        public double InvoiceMth3 { get { return (double)GetField("INVOICE_MTH3"); } set { SetField("INVOICE_MTH3", value); } }

        public double InvoiceMth4 { get { return (double)GetField("INVOICE_MTH4"); } set { SetField("INVOICE_MTH4", value); } }

        public double InvoiceMth5 { get { return (double)GetField("INVOICE_MTH5"); } set { SetField("INVOICE_MTH5", value); } }

        public double InvoiceMth6 { get { return (double)GetField("INVOICE_MTH6"); } set { SetField("INVOICE_MTH6", value); } }

        public double InvoiceMth7 { get { return (double)GetField("INVOICE_MTH7"); } set { SetField("INVOICE_MTH7", value); } }

        public double InvoiceMth8 { get { return (double)GetField("INVOICE_MTH8"); } set { SetField("INVOICE_MTH8", value); } }

        public double InvoiceMth9 { get { return (double)GetField("INVOICE_MTH9"); } set { SetField("INVOICE_MTH9", value); } }

        public double InvoiceMth10 { get { return (double)GetField("INVOICE_MTH10"); } set { SetField("INVOICE_MTH10", value); } }

        public double InvoiceMth11 { get { return (double)GetField("INVOICE_MTH11"); } set { SetField("INVOICE_MTH11", value); } }

        public double InvoiceMth12 { get { return (double)GetField("INVOICE_MTH12"); } set { SetField("INVOICE_MTH12", value); } }

        public DateTime LastCreditRev { get { return (DateTime)GetField("LAST_CREDIT_REV"); } set { SetField("LAST_CREDIT_REV", value); } }

        /// <summary>
        /// FirstHeader, LastHeader and NoOfHeader are int fields set as given; nothing here keeps
        /// them consistent with each other.
        /// </summary>
        public int LastHeader { get { return (int)GetField("LAST_HEADER"); } set { SetField("LAST_HEADER", value); } }

        public DateTime LastInvDate { get { return (DateTime)GetField("LAST_INV_DATE"); } set { SetField("LAST_INV_DATE", value); } }

        public DateTime LastPayDate { get { return (DateTime)GetField("LAST_PAY_DATE"); } set { SetField("LAST_PAY_DATE", value); } }

        public DateTime LastUpdated { get { return (DateTime)GetField("LAST_UPDATED"); } set { SetField("LAST_UPDATED", value); } }

        /// <summary>
        /// Unlike MemberRenewalDate and MemberSince, this field is read and written as an int and
        /// not a DateTime. A caller holding a date must convert it before assigning it.
        /// </summary>
        public int MemberReminderDate { get { return (int)GetField("MEMBER_REMINDER_DATE"); } set { SetField("MEMBER_REMINDER_DATE", value); } }

        public DateTime MemberRenewalDate { get { return (DateTime)GetField("MEMBER_RENEWAL_DATE"); } set { SetField("MEMBER_RENEWAL_DATE", value); } }

        public DateTime MemberSince { get { return (DateTime)GetField("MEMBER_SINCE"); } set { SetField("MEMBER_SINCE", value); } }

        /// <summary>
        /// MemoOffset and MemoSize write record fields directly. They are not computed from the
        /// Memo property, which is kept only on this object.
        /// </summary>
        public int MemoOffset { get { return (int)GetField("MEMO_OFFSET"); } set { SetField("MEMO_OFFSET", value); } }

        public int MemoSize { get { return (int)GetField("MEMO_SIZE"); } set { SetField("MEMO_SIZE", value); } }

        public int Modify { get { return (int)GetField("MODIFY"); } set { SetField("MODIFY", value); } }

        /// <summary>
        /// Name is stored as given, with no length cut, unlike ContactName.
        /// </summary>
        public string Name { get { return (string)GetField("NAME"); } set { SetField("NAME", value); } }

        public DateTime NextCreditRev { get { return (DateTime)GetField("NEXT_CREDIT_REV"); } set { SetField("NEXT_CREDIT_REV", value); } }

        public int NoOfHeader { get { return (int)GetField("NO_OF_HEADER"); } set { SetField("NO_OF_HEADER", value); } }

        public byte OverrideProductTax { get { return (byte)GetField("OVERRIDE_PRODUCT_TAX"); } set { SetField("OVERRIDE_PRODUCT_TAX", value); } }

        public byte OverrideProductNominal { get { return (byte)GetField("OVERRIDE_PRODUCT_NOMINAL"); } set { SetField("OVERRIDE_PRODUCT_NOMINAL", value); } }

        public double PaymentBf { get { return (double)GetField("PAYMENT_BF"); } set { SetField("PAYMENT_BF", value); } }

        public double PaymentCf { get { return (double)GetField("PAYMENT_CF"); } set { SetField("PAYMENT_CF", value); } }

        /// <summary>
        /// PaymentDueDays and SettlementDueDays are Int16, so the day counts they accept range from
        /// -32768 to 32767.
        /// </summary>
        public Int16 PaymentDueDays { get { return (Int16)GetField("PAYMENT_DUE_DAYS"); } set { SetField("PAYMENT_DUE_DAYS", value); } }

        /// <summary>
        /// Index 1..12 maps to PaymentMth1..12 by name.
        /// </summary>
        public Double GetPaymentMth(Int32 index) { return (Double)GetProperty(this, "PaymentMth" + index); }
        /// <summary>
        /// SetPaymentMth(1, v) builds PaymentMth1 and writes PAYMENT_MTH1.
        /// </summary>
        public void SetPaymentMth(Int32 index, double value) { SetProperty(this, "PaymentMth" + index, value); }

        public double PaymentMth1 { get { return (double)GetField("PAYMENT_MTH1"); } set { SetField("PAYMENT_MTH1", value); } }

        public double PaymentMth2 { get { return (double)GetField("PAYMENT_MTH2"); } set { SetField("PAYMENT_MTH2", value); } }

        public double PaymentMth3 { get { return (double)GetField("PAYMENT_MTH3"); } set { SetField("PAYMENT_MTH3", value); } }

        public double PaymentMth4 { get { return (double)GetField("PAYMENT_MTH4"); } set { SetField("PAYMENT_MTH4", value); } }

        public double PaymentMth5 { get { return (double)GetField("PAYMENT_MTH5"); } set { SetField("PAYMENT_MTH5", value); } }

        public double PaymentMth6 { get { return (double)GetField("PAYMENT_MTH6"); } set { SetField("PAYMENT_MTH6", value); } }

        public double PaymentMth7 { get { return (double)GetField("PAYMENT_MTH7"); } set { SetField("PAYMENT_MTH7", value); } }

        public double PaymentMth8 { get { return (double)GetField("PAYMENT_MTH8"); } set { SetField("PAYMENT_MTH8", value); } }

        public double PaymentMth9 { get { return (double)GetField("PAYMENT_MTH9"); } set { SetField("PAYMENT_MTH9", value); } }

        public double PaymentMth10 { get { return (double)GetField("PAYMENT_MTH10"); } set { SetField("PAYMENT_MTH10", value); } }

        public double PaymentMth11 { get { return (double)GetField("PAYMENT_MTH11"); } set { SetField("PAYMENT_MTH11", value); } }

        public double PaymentMth12 { get { return (double)GetField("PAYMENT_MTH12"); } set { SetField("PAYMENT_MTH12", value); } }

        /// <summary>
        /// PaymentType is an int field, unlike the Int16 flags around it, so its getter needs a
        /// boxed Int32.
        /// </summary>
        public int PaymentType { get { return (int)GetField("PAYMENT_TYPE"); } set { SetField("PAYMENT_TYPE", value); } }

        public string PriceListRef { get { return (string)GetField("PRICE_LIST_REF"); } set { SetField("PRICE_LIST_REF", value); } }

        public double PriorYear { get { return (double)GetField("PRIOR_YEAR"); } set { SetField("PRIOR_YEAR", value); } }

        public Int16 PriorityTrader { get { return (Int16)GetField("PRIORITY_TRADER"); } set { SetField("PRIORITY_TRADER", value); } }

        public double ReceiptBf { get { return (double)GetField("RECEIPT_BF"); } set { SetField("RECEIPT_BF", value); } }

        public double ReceiptCf { get { return (double)GetField("RECEIPT_CF"); } set { SetField("RECEIPT_CF", value); } }

        /// <summary>
        /// Index 1..12 maps to ReceiptMth1..12 by name.
        /// </summary>
        public Double GetReceiptMth(Int32 index) { return (Double)GetProperty(this, "ReceiptMth" + index); }
        /// <summary>
        /// Uses the same naming scheme: index n becomes ReceiptMth followed by n, which writes the
        /// matching RECEIPT_MTH field.
        /// </summary>
        public void SetReceiptMth(Int32 index, double value) { SetProperty(this, "ReceiptMth" + index, value); }

        public double ReceiptMth1 { get { return (double)GetField("RECEIPT_MTH1"); } set { SetField("RECEIPT_MTH1", value); } }

        public double ReceiptMth2 { get { return (double)GetField("RECEIPT_MTH2"); } set { SetField("RECEIPT_MTH2", value); } }

        public double ReceiptMth3 { get { return (double)GetField("RECEIPT_MTH3"); } set { SetField("RECEIPT_MTH3", value); } }

        public double ReceiptMth4 { get { return (double)GetField("RECEIPT_MTH4"); } set { SetField("RECEIPT_MTH4", value); } }

        public double ReceiptMth5 { get { return (double)GetField("RECEIPT_MTH5"); } set { SetField("RECEIPT_MTH5", value); } }

        public double ReceiptMth6 { get { return (double)GetField("RECEIPT_MTH6"); } set { SetField("RECEIPT_MTH6", value); } }

        public double ReceiptMth7 { get { return (double)GetField("RECEIPT_MTH7"); } set { SetField("RECEIPT_MTH7", value); } }

        public double ReceiptMth8 { get { return (double)GetField("RECEIPT_MTH8"); } set { SetField("RECEIPT_MTH8", value); } }

        public double ReceiptMth9 { get { return (double)GetField("RECEIPT_MTH9"); } set { SetField("RECEIPT_MTH9", value); } }

        public double ReceiptMth10 { get { return (double)GetField("RECEIPT_MTH10"); } set { SetField("RECEIPT_MTH10", value); } }

        public double ReceiptMth11 { get { return (double)GetField("RECEIPT_MTH11"); } set { SetField("RECEIPT_MTH11", value); } }

        public double ReceiptMth12 { get { return (double)GetField("RECEIPT_MTH12"); } set { SetField("RECEIPT_MTH12", value); } }

        /// <summary>
        /// RecordCreateDate and RecordModifyDate are plain fields here. Whatever the caller assigns
        /// is written, and nothing in this class stamps the current time.
        /// </summary>
        public DateTime RecordCreateDate { get { return (DateTime)GetField("RECORD_CREATE_DATE"); } set { SetField("RECORD_CREATE_DATE", value); } }

        public Int16 RecordDeleted { get { return (Int16)GetField("RECORD_DELETED"); } set { SetField("RECORD_DELETED", value); } }

        public DateTime RecordModifyDate { get { return (DateTime)GetField("RECORD_MODIFY_DATE"); } set { SetField("RECORD_MODIFY_DATE", value); } }

        public string SalesRep { get { return (string)GetField("SALES_REP"); } set { SetField("SALES_REP", value); } }

        /// <summary>
        /// These Int16 switches pass the number through unchanged; this class does not limit them
        /// to particular values.
        /// </summary>
        public Int16 SendInvoicesElectronically { get { return (Int16)GetField("SEND_INVOICES_ELECTRONICALLY"); } set { SetField("SEND_INVOICES_ELECTRONICALLY", value); } }

        public Int16 SendLettersElectronically { get { return (Int16)GetField("SEND_LETTERS_ELECTRONICALLY"); } set { SetField("SEND_LETTERS_ELECTRONICALLY", value); } }

        public double SettlementDiscRate { get { return (double)GetField("SETTLEMENT_DISC_RATE"); } set { SetField("SETTLEMENT_DISC_RATE", value); } }

        public Int16 SettlementDueDays { get { return (Int16)GetField("SETTLEMENT_DUE_DAYS"); } set { SetField("SETTLEMENT_DUE_DAYS", value); } }

        /// <summary>
        /// Telephone maps to TELEPHONE with no suffix, while Telephone2 maps to TELEPHONE_2 with an
        /// underscore.
        /// </summary>
        public string Telephone { get { return (string)GetField("TELEPHONE"); } set { SetField("TELEPHONE", value); } }

        public string Telephone2 { get { return (string)GetField("TELEPHONE_2"); } set { SetField("TELEPHONE_2", value); } }

        public string Terms { get { return (string)GetField("TERMS"); } set { SetField("TERMS", value); } }

        public Int16 TermsAgreedFlag { get { return (Int16)GetField("TERMS_AGREED_FLAG"); } set { SetField("TERMS_AGREED_FLAG", value); } }

        public string TradeContact { get { return (string)GetField("TRADE_CONTACT"); } set { SetField("TRADE_CONTACT", value); } }

        public double TurnoverMtd { get { return (double)GetField("TURNOVER_MTD"); } set { SetField("TURNOVER_MTD", value); } }

        public double TurnoverYtd { get { return (double)GetField("TURNOVER_YTD"); } set { SetField("TURNOVER_YTD", value); } }

        /// <summary>
        /// VatRegNumber and Www, like most string fields here, reach the record unshortened; only
        /// ContactName and Analysis2 are cut.
        /// </summary>
        public string VatRegNumber { get { return (string)GetField("VAT_REG_NUMBER"); } set { SetField("VAT_REG_NUMBER", value); } }

        public string Www { get { return (string)GetField("WWW"); } set { SetField("WWW", value); } }
        #endregion //Properties & Accessors
    }
}
