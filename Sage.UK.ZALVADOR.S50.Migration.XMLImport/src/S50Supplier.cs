/*
 * Wraps one supplier record for XML import. Each instance creates an underlying PurchaseRecord
 * object and starts a new entry on it straight away. Most properties then read and write named
 * record fields through the base class's GetField and SetField, casting to the property's type.
 * FromXml builds an instance from an XmlReader through XMLBase, and AddNew and Update pass their
 * calls to the underlying object. Resources belong to the class, not to an instance: the static
 * OpenResources stores a resource manager in a static field that ReleaseResources later passes
 * back, and the AccountRef setter copies the reference into ExpRef so later warnings can name the
 * record.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using FenveTec;

using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
		/// <summary>
		/// Under XmlSerializer these attributes mean the following: the root element is named
		/// Supplier, Id is read from an XML attribute, ExpRef is skipped, and the other public
		/// read/write properties map to child elements with the same names. The indexed Get and Set
		/// methods are methods, not properties, so they never take part in serialisation.
		/// </summary>
		[XmlRootAttribute("Supplier")]
		public class S50Supplier : S50RecordBase
		{
			#region Private

			/// <summary>
			/// Underlying Sage object
			/// </summary>
			private readonly PurchaseRecord _object;

			#endregion

			#region Clean-up

			/// <summary>
			/// Clean up managed and unmanaged resources
			/// </summary>
			/// <param name="disposing">Whether or not to clear managed resources</param>
			private bool _disposed = false;
			/// <summary>
			/// Sets the disposed flag and then always passes the disposing argument on to the base
			/// class's Dispose, whether or not this is the first call. A second call therefore
			/// reaches the base again, and the base has to guard its own repeat cleanup.
			/// </summary>
			protected override void Dispose(bool disposing)
			{
				if (!this._disposed)
				{
				}
					
				// The flag is set on every path, whatever the disposing argument is.
				this._disposed = true; 

				base.Dispose(disposing);
			}

			/// <summary>
			/// Create the underlying record and start a new entry
			/// </summary>
			public S50Supplier():base()
			{
				// The cast requires CreateRecordBaseObject to return a PurchaseRecord for this
				// name; any other object makes the cast throw InvalidCastException. _object is
				// readonly and assigned only here, so each instance stays bound to the one record
				// object it created.
				_object = (PurchaseRecord)CreateRecordBaseObject("PurchaseRecord");
				// Because AddNew runs in the constructor, every instance has a new entry started
				// before any property is assigned, and that includes an instance a deserialiser
				// builds through this parameterless constructor. The bool result is thrown away
				// here, so a failed AddNew doesn't stop construction.
				AddNew();
			}

			#endregion

			#region Serialisation
			/// <summary>
			/// A new XMLBase is created on every call, so nothing is carried from one call to the
			/// next here. The reader is passed on by ref, which lets the generic FromXml advance or
			/// replace it, and the caller sees the result.
			/// </summary>
			public static S50Supplier FromXml(ref XmlReader reader)
			{
				XMLBase serialiser = new XMLBase();
				return serialiser.FromXml<S50Supplier>(ref reader);
			}

			#endregion

			#region Resources

			/// <summary>
			/// Shared by every instance, since it is static. It stays null until OpenResources has
			/// run, and it is the only link between opening and releasing.
			/// </summary>
			private static SDOFileResourceManager _rm;

			/// <summary>
			/// File resources required
			/// </summary>
			public static string[] FileResources
			{
				get 
				{

       				// A new array is built on each read, so a caller that changes the returned
       				// array doesn't change what the next caller gets. These four names are exactly
       				// what OpenResources asks the base to open.
       				return new String[] {"ControlData","SetupData","PurchaseData","PurchaseIndex"};
				}
			}

			/// <summary>
			/// Open required file resources
			/// </summary>
			/// <returns>Whether or not the opening succeeded</returns>
			public static bool OpenResources()
			{
				// Through the out parameter, the base overload has to assign _rm before it returns
				// normally. Calling this twice therefore replaces the earlier manager reference,
				// whether or not that manager was released.
				return OpenResources(out _rm, FileResources);
			}

			/// <summary>
			/// Close required file resources
			/// </summary>
			/// <returns>Whether or not the closing succeeded</returns>
			public static bool ReleaseResources()
			{
				// Passes whatever _rm holds at the time of the call, which is null if
				// OpenResources never ran. _rm is not cleared afterwards, so it still refers to
				// the released manager until OpenResources assigns a new one.
				return ReleaseResources(_rm);
			}

			#endregion


			#region Functions

			/// <summary>
			/// The constructor already calls this once. Each further call starts another new entry
			/// on the same underlying object. The bool comes back from PurchaseRecord.AddNew
			/// unchanged.
			/// </summary>
			public bool AddNew()
			{
				return _object.AddNew();
			}

			/// <summary>
			/// Returns PurchaseRecord.Update's result unchanged. Nothing in this class calls it, so
			/// the caller decides when it runs after the properties are set.
			/// </summary>
			public bool Update()
			{
				return _object.Update();
			}

			#endregion

			#region Properties

			/// <summary>
			/// A number that uniquely identifies this record in the source data 
			/// </summary>
			[XmlAttribute()]
			public int Id { get; set; }

			/// <summary>
			/// The description that is an export reference about this record in the source data 
			/// </summary>
			[XmlIgnore()]
			public string ExpRef { get; set; }
		
			/// <summary>
			/// A plain auto-property held only in this object. It never goes through SetField, and
			/// setting it doesn't touch MemoOffset or MemoSize.
			/// </summary>
			public string Memo { get; set; }
			
			/// <summary>
			/// Also held only in this object, with no field name behind it. Despite the name, it is
			/// a string and not a number or a flag.
			/// </summary>
			public string BalanceTransactionsExported { get; set; }

		/// <summary>
		/// Every field-backed getter casts GetField's result. For string properties a null field
		/// gives null. For value-type properties the cast is an unboxing that needs the exact boxed
		/// type: AccountOnHold, for example, needs a boxed byte, so a boxed short throws
		/// InvalidCastException and null throws NullReferenceException.
		/// </summary>
		public string AccountManager
		{
			get { return (string)GetField("ACCOUNT_MANAGER"); }
			set { SetField("ACCOUNT_MANAGER", value); }
		}

		public byte AccountOnHold
		{
			get { return (byte)GetField("ACCOUNT_ON_HOLD"); }
			set { SetField("ACCOUNT_ON_HOLD", value); }
		}

		public DateTime AccountOpened
		{
			get { return (DateTime)GetField("ACCOUNT_OPENED"); }
			set { SetField("ACCOUNT_OPENED", value); }
		}

		public string AccountRef
		{
			get { return (string)GetField("ACCOUNT_REF"); }
			// Besides storing the field, this copies the reference into ExpRef, which
			// ContactName's warning uses to identify the record. If ContactName is set first, its
			// warning carries whatever ExpRef held before, null on a new instance.
			set { SetField("ACCOUNT_REF", value); ExpRef = value; }
		}

		public short AccountStatus
		{
			get { return (short)GetField("ACCOUNT_STATUS"); }
			set { SetField("ACCOUNT_STATUS", value); }
		}

		public short AccountType
		{
			get { return (short)GetField("ACCOUNT_TYPE"); }
			set { SetField("ACCOUNT_TYPE", value); }
		}

		/// <summary>
		/// Builds a property name and reads it through GetProperty. For example, GetAddress(3)
		/// builds "Address3", the Address3 property, which reads ADDRESS_1's neighbour ADDRESS_3.
		/// Only indexes 1 to 5 match an Address property on this class.
		/// </summary>
		public string GetAddress(int index)
		{
			return (string)GetProperty(this, "Address" + index);
		}
		/// <summary>
		/// Works like GetAddress but writes: SetAddress(2, value) goes through the Address2
		/// property and so through its SetField call.
		/// </summary>
		public void SetAddress(int index, string value)
		{
			SetProperty(this, "Address" + index, value);
		}

		public string Address1
		{
			get { return (string)GetField("ADDRESS_1"); }
			set { SetField("ADDRESS_1", value); }
		}

		public string Address2
		{
			get { return (string)GetField("ADDRESS_2"); }
			set { SetField("ADDRESS_2", value); }
		}

		public string Address3
		{
			get { return (string)GetField("ADDRESS_3"); }
			set { SetField("ADDRESS_3", value); }
		}

		public string Address4
		{
			get { return (string)GetField("ADDRESS_4"); }
			set { SetField("ADDRESS_4", value); }
		}

		public string Address5
		{
			get { return (string)GetField("ADDRESS_5"); }
			set { SetField("ADDRESS_5", value); }
		}

		/// <summary>
		/// Indexes 1 to 3 match Analysis properties on this class, so GetAnalysis(2) reaches
		/// Analysis2 and its ANALYSIS_2 field.
		/// </summary>
		public string GetAnalysis(int index)
		{
			return (string)GetProperty(this, "Analysis" + index);
		}
		public void SetAnalysis(int index, string value)
		{
			SetProperty(this, "Analysis" + index, value);
		}

		public string Analysis1
		{
			get { return (string)GetField("ANALYSIS_1"); }
			set { SetField("ANALYSIS_1", value); }
		}

		public string Analysis2
		{
			get { return (string)GetField("ANALYSIS_2"); }
			set { SetField("ANALYSIS_2", value); }
		}

		public string Analysis3
		{
			get { return (string)GetField("ANALYSIS_3"); }
			set { SetField("ANALYSIS_3", value); }
		}

		public short Bacs
		{
			get { return (short)GetField("BACS"); }
			set { SetField("BACS", value); }
		}

		public string BacsReference
		{
			get { return (string)GetField("BACS_REFERENCE"); }
			set { SetField("BACS_REFERENCE", value); }
		}

		/// <summary>
		/// Writes only BALANCE. Nothing in this class works it out from the monthly,
		/// brought-forward or carried-forward values, so it keeps whatever value is assigned.
		/// </summary>
		public double Balance
		{
			get { return (double)GetField("BALANCE"); }
			set { SetField("BALANCE", value); }
		}

		public string BankAccountName
		{
			get { return (string)GetField("BANK_ACCOUNT_NAME"); }
			set { SetField("BANK_ACCOUNT_NAME", value); }
		}

		public string BankAccountNumber
		{
			get { return (string)GetField("BANK_ACCOUNT_NUMBER"); }
			set { SetField("BANK_ACCOUNT_NUMBER", value); }
		}

		/// <summary>
		/// The field names for this group have no underscore before the number
		/// (BANK_ADDITIONAL_REF1), unlike ADDRESS_1. Because the indexed helpers go by property
		/// name, that difference doesn't affect them: GetBankAdditionalRef(1) builds
		/// "BankAdditionalRef1" and valid indexes are 1 to 3.
		/// </summary>
		public string GetBankAdditionalRef(int index)
		{
			return (string)GetProperty(this, "BankAdditionalRef" + index);
		}
		public void SetBankAdditionalRef(int index, string value)
		{
			SetProperty(this, "BankAdditionalRef" + index, value);
		}

		public string BankAdditionalRef1
		{
			get { return (string)GetField("BANK_ADDITIONAL_REF1"); }
			set { SetField("BANK_ADDITIONAL_REF1", value); }
		}

		public string BankAdditionalRef2
		{
			get { return (string)GetField("BANK_ADDITIONAL_REF2"); }
			set { SetField("BANK_ADDITIONAL_REF2", value); }
		}

		public string BankAdditionalRef3
		{
			get { return (string)GetField("BANK_ADDITIONAL_REF3"); }
			set { SetField("BANK_ADDITIONAL_REF3", value); }
		}

		/// <summary>
		/// Indexes 1 to 5 match BankAddress properties, so SetBankAddress(4, value) writes
		/// BANK_ADDRESS_4 through BankAddress4.
		/// </summary>
		public string GetBankAddress(int index)
		{
			return (string)GetProperty(this, "BankAddress" + index);
		}
		public void SetBankAddress(int index, string value)
		{
			SetProperty(this, "BankAddress" + index, value);
		}

		public string BankAddress1
		{
			get { return (string)GetField("BANK_ADDRESS_1"); }
			set { SetField("BANK_ADDRESS_1", value); }
		}

		public string BankAddress2
		{
			get { return (string)GetField("BANK_ADDRESS_2"); }
			set { SetField("BANK_ADDRESS_2", value); }
		}

		public string BankAddress3
		{
			get { return (string)GetField("BANK_ADDRESS_3"); }
			set { SetField("BANK_ADDRESS_3", value); }
		}

		public string BankAddress4
		{
			get { return (string)GetField("BANK_ADDRESS_4"); }
			set { SetField("BANK_ADDRESS_4", value); }
		}

		public string BankAddress5
		{
			get { return (string)GetField("BANK_ADDRESS_5"); }
			set { SetField("BANK_ADDRESS_5", value); }
		}

		public string BankBicswift
		{
			get { return (string)GetField("BANK_BICSWIFT"); }
			set { SetField("BANK_BICSWIFT", value); }
		}

		public string BankIban
		{
			get { return (string)GetField("BANK_IBAN"); }
			set { SetField("BANK_IBAN", value); }
		}

		public string BankName
		{
			get { return (string)GetField("BANK_NAME"); }
			set { SetField("BANK_NAME", value); }
		}

		public string BankRollNumber
		{
			get { return (string)GetField("BANK_ROLL_NUMBER"); }
			set { SetField("BANK_ROLL_NUMBER", value); }
		}

		public string BankSortCode
		{
			get { return (string)GetField("BANK_SORT_CODE"); }
			set { SetField("BANK_SORT_CODE", value); }
		}

		public string BuildSocietyRef
		{
			get { return (string)GetField("BUILD_SOCIETY_REF"); }
			set { SetField("BUILD_SOCIETY_REF", value); }
		}

		public short BuildingSociety
		{
			get { return (short)GetField("BUILDING_SOCIETY"); }
			set { SetField("BUILDING_SOCIETY", value); }
		}

		public short CanApplyCharges
		{
			get { return (short)GetField("CAN_APPLY_CHARGES"); }
			set { SetField("CAN_APPLY_CHARGES", value); }
		}

		public string ContactName
		{
			get { return (string)GetField("CONTACT_NAME"); }
			set 
			{
				// Contact names longer than 30 characters are cut to 30 before storage, and the
				// cut is reported under the Supplier status area using ExpRef to identify the
				// record. ExpRef is excluded from XML; the AccountRef setter sets it, and the account
				// reference comes before the contact name in the file.
				string setValue = Safety.TruncateAndWarn(StatusArea.S50_Supplier, "Contact Name", value, 30, "Supplier", this.ExpRef);
				SetField("CONTACT_NAME", setValue); 
			}
		}

		public string CountryCode
		{
			get { return (string)GetField("COUNTRY_CODE"); }
			set { SetField("COUNTRY_CODE", value); }
		}

		public short CreditAppReceived
		{
			get { return (short)GetField("CREDIT_APP_RECEIVED"); }
			set { SetField("CREDIT_APP_RECEIVED", value); }
		}

		public DateTime CreditAppliedFor
		{
			get { return (DateTime)GetField("CREDIT_APPLIED_FOR"); }
			set { SetField("CREDIT_APPLIED_FOR", value); }
		}

		public double CreditBf
		{
			get { return (double)GetField("CREDIT_BF"); }
			set { SetField("CREDIT_BF", value); }
		}

		public short CreditBureau
		{
			get { return (short)GetField("CREDIT_BUREAU"); }
			set { SetField("CREDIT_BUREAU", value); }
		}

		public string CreditCardNo
		{
			get { return (string)GetField("CREDIT_CARD_NO"); }
			set { SetField("CREDIT_CARD_NO", value); }
		}

		public double CreditCf
		{
			get { return (double)GetField("CREDIT_CF"); }
			set { SetField("CREDIT_CF", value); }
		}

		public double CreditLimit
		{
			get { return (double)GetField("CREDIT_LIMIT"); }
			set { SetField("CREDIT_LIMIT", value); }
		}

		/// <summary>
		/// The monthly properties below are declared in the order 1, 10, 11, 12, 2 to 9. That order
		/// doesn't matter here, because the index is turned into a name: GetCreditMth(10) builds
		/// "CreditMth10" and reads CREDIT_MTH10. Indexes 1 to 12 are valid, and the double cast
		/// needs the property's boxed double.
		/// </summary>
		public double GetCreditMth(int index)
		{
			return (double)GetProperty(this, "CreditMth" + index);
		}
		/// <summary>
		/// The value is passed as a double, so SetCreditMth(7, 1250.5) ends in CreditMth7's
		/// SetField call for CREDIT_MTH7.
		/// </summary>
		public void SetCreditMth(int index, double value)
		{
			SetProperty(this, "CreditMth" + index, value);
		}

		public double CreditMth1
		{
			get { return (double)GetField("CREDIT_MTH1"); }
			set { SetField("CREDIT_MTH1", value); }
		}

		public double CreditMth10
		{
			get { return (double)GetField("CREDIT_MTH10"); }
			set { SetField("CREDIT_MTH10", value); }
		}

		public double CreditMth11
		{
			get { return (double)GetField("CREDIT_MTH11"); }
			set { SetField("CREDIT_MTH11", value); }
		}

		public double CreditMth12
		{
			get { return (double)GetField("CREDIT_MTH12"); }
			set { SetField("CREDIT_MTH12", value); }
		}

		public double CreditMth2
		{
			get { return (double)GetField("CREDIT_MTH2"); }
			set { SetField("CREDIT_MTH2", value); }
		}

		public double CreditMth3
		{
			get { return (double)GetField("CREDIT_MTH3"); }
			set { SetField("CREDIT_MTH3", value); }
		}

		public double CreditMth4
		{
			get { return (double)GetField("CREDIT_MTH4"); }
			set { SetField("CREDIT_MTH4", value); }
		}

		public double CreditMth5
		{
			get { return (double)GetField("CREDIT_MTH5"); }
			set { SetField("CREDIT_MTH5", value); }
		}

		public double CreditMth6
		{
			get { return (double)GetField("CREDIT_MTH6"); }
			set { SetField("CREDIT_MTH6", value); }
		}

		public double CreditMth7
		{
			get { return (double)GetField("CREDIT_MTH7"); }
			set { SetField("CREDIT_MTH7", value); }
		}

		public double CreditMth8
		{
			get { return (double)GetField("CREDIT_MTH8"); }
			set { SetField("CREDIT_MTH8", value); }
		}

		public double CreditMth9
		{
			get { return (double)GetField("CREDIT_MTH9"); }
			set { SetField("CREDIT_MTH9", value); }
		}

		public short CreditPosition
		{
			get { return (short)GetField("CREDIT_POSITION"); }
			set { SetField("CREDIT_POSITION", value); }
		}

		public string CreditReference
		{
			get { return (string)GetField("CREDIT_REFERENCE"); }
			set { SetField("CREDIT_REFERENCE", value); }
		}

		public byte Currency
		{
			get { return (byte)GetField("CURRENCY"); }
			set { SetField("CURRENCY", value); }
		}

		public DateTime DateCreditAppReceived
		{
			get { return (DateTime)GetField("DATE_CREDIT_APP_RECEIVED"); }
			set { SetField("DATE_CREDIT_APP_RECEIVED", value); }
		}

		public DateTime DeclarationValidFrom
		{
			get { return (DateTime)GetField("DECLARATION_VALID_FROM"); }
			set { SetField("DECLARATION_VALID_FROM", value); }
		}

		public string DefNomCode
		{
			get { return (string)GetField("DEF_NOM_CODE"); }
			set { SetField("DEF_NOM_CODE", value); }
		}

		public short DefTaxCode
		{
			get { return (short)GetField("DEF_TAX_CODE"); }
			set { SetField("DEF_TAX_CODE", value); }
		}

		/// <summary>
		/// Indexes 1 to 5 match DelAddress properties. DelName, DelContactName, DelTelephone and
		/// DelFax are separate properties with no indexed helper.
		/// </summary>
		public string GetDelAddress(int index)
		{
			return (string)GetProperty(this, "DelAddress" + index);
		}
		public void SetDelAddress(int index, string value)
		{
			SetProperty(this, "DelAddress" + index, value);
		}

		public string DelAddress1
		{
			get { return (string)GetField("DEL_ADDRESS_1"); }
			set { SetField("DEL_ADDRESS_1", value); }
		}

		public string DelAddress2
		{
			get { return (string)GetField("DEL_ADDRESS_2"); }
			set { SetField("DEL_ADDRESS_2", value); }
		}

		public string DelAddress3
		{
			get { return (string)GetField("DEL_ADDRESS_3"); }
			set { SetField("DEL_ADDRESS_3", value); }
		}

		public string DelAddress4
		{
			get { return (string)GetField("DEL_ADDRESS_4"); }
			set { SetField("DEL_ADDRESS_4", value); }
		}

		public string DelAddress5
		{
			get { return (string)GetField("DEL_ADDRESS_5"); }
			set { SetField("DEL_ADDRESS_5", value); }
		}

		public string DelContactName
		{
			get { return (string)GetField("DEL_CONTACT_NAME"); }
			set { SetField("DEL_CONTACT_NAME", value); }
		}

		public string DelFax
		{
			get { return (string)GetField("DEL_FAX"); }
			set { SetField("DEL_FAX", value); }
		}

		public string DelName
		{
			get { return (string)GetField("DEL_NAME"); }
			set { SetField("DEL_NAME", value); }
		}

		public string DelTelephone
		{
			get { return (string)GetField("DEL_TELEPHONE"); }
			set { SetField("DEL_TELEPHONE", value); }
		}

		/// <summary>
		/// DELETED_FLAG and RECORD_DELETED are separate fields. Each setter writes only its own
		/// field, so nothing here keeps the two in step.
		/// </summary>
		public short DeletedFlag
		{
			get { return (short)GetField("DELETED_FLAG"); }
			set { SetField("DELETED_FLAG", value); }
		}

		public short DeptNumber
		{
			get { return (short)GetField("DEPT_NUMBER"); }
			set { SetField("DEPT_NUMBER", value); }
		}

		public double DiscountRate
		{
			get { return (double)GetField("DISCOUNT_RATE"); }
			set { SetField("DISCOUNT_RATE", value); }
		}

		public byte DiscountType
		{
			get { return (byte)GetField("DISCOUNT_TYPE"); }
			set { SetField("DISCOUNT_TYPE", value); }
		}

		public string DunsNumber
		{
			get { return (string)GetField("DUNS_NUMBER"); }
			set { SetField("DUNS_NUMBER", value); }
		}

		public string EMail
		{
			get { return (string)GetField("E_MAIL"); }
			set { SetField("E_MAIL", value); }
		}

		public string EcCode
		{
			get { return (string)GetField("EC_CODE"); }
			set { SetField("EC_CODE", value); }
		}

		public int ExternalUsage
		{
			get { return (int)GetField("EXTERNAL_USAGE"); }
			set { SetField("EXTERNAL_USAGE", value); }
		}

		public string Fax
		{
			get { return (string)GetField("FAX"); }
			set { SetField("FAX", value); }
		}

		public int FirstHeader
		{
			get { return (int)GetField("FIRST_HEADER"); }
			set { SetField("FIRST_HEADER", value); }
		}

		public DateTime FirstInvoice
		{
			get { return (DateTime)GetField("FIRST_INVOICE"); }
			set { SetField("FIRST_INVOICE", value); }
		}

		public short GiftAidEnabled
		{
			get { return (short)GetField("GIFT_AID_ENABLED"); }
			set { SetField("GIFT_AID_ENABLED", value); }
		}

		public short HoldMail
		{
			get { return (short)GetField("HOLD_MAIL"); }
			set { SetField("HOLD_MAIL", value); }
		}

		/// <summary>
		/// The property is a short, but the field is read and written as an sbyte. The getter
		/// widens the sbyte without loss. The setter narrows, so in the default unchecked context
		/// only -128 to 127 keep their value: 200, for example, is stored as -56.
		/// </summary>
		public short Inactive
		{
			get { return (sbyte)GetField("INACTIVE_FLAG"); }
			set { SetField("INACTIVE_FLAG", (sbyte)value); }
		}

		/// <summary>
		/// The brought-forward, carried-forward and monthly invoice values are independent fields.
		/// Setting InvoiceMth3 leaves InvoiceCf and Balance as they were.
		/// </summary>
		public double InvoiceBf
		{
			get { return (double)GetField("INVOICE_BF"); }
			set { SetField("INVOICE_BF", value); }
		}

		public double InvoiceCf
		{
			get { return (double)GetField("INVOICE_CF"); }
			set { SetField("INVOICE_CF", value); }
		}

		/// <summary>
		/// Works the same way as GetCreditMth: GetInvoiceMth(12) builds "InvoiceMth12" and reads
		/// INVOICE_MTH12, and only indexes 1 to 12 match a property.
		/// </summary>
		public double GetInvoiceMth(int index)
		{
			return (double)GetProperty(this, "InvoiceMth" + index);
		}
		public void SetInvoiceMth(int index, double value)
		{
			SetProperty(this, "InvoiceMth" + index, value);
		}

		public double InvoiceMth1
		{
			get { return (double)GetField("INVOICE_MTH1"); }
			set { SetField("INVOICE_MTH1", value); }
		}

		public double InvoiceMth10
		{
			get { return (double)GetField("INVOICE_MTH10"); }
			set { SetField("INVOICE_MTH10", value); }
		}

		public double InvoiceMth11
		{
			get { return (double)GetField("INVOICE_MTH11"); }
			set { SetField("INVOICE_MTH11", value); }
		}

		public double InvoiceMth12
		{
			get { return (double)GetField("INVOICE_MTH12"); }
			set { SetField("INVOICE_MTH12", value); }
		}

		public double InvoiceMth2
		{
			get { return (double)GetField("INVOICE_MTH2"); }
			set { SetField("INVOICE_MTH2", value); }
		}

		public double InvoiceMth3
		{
			get { return (double)GetField("INVOICE_MTH3"); }
			set { SetField("INVOICE_MTH3", value); }
		}

		public double InvoiceMth4
		{
			get { return (double)GetField("INVOICE_MTH4"); }
			set { SetField("INVOICE_MTH4", value); }
		}

		public double InvoiceMth5
		{
			get { return (double)GetField("INVOICE_MTH5"); }
			set { SetField("INVOICE_MTH5", value); }
		}

		public double InvoiceMth6
		{
			get { return (double)GetField("INVOICE_MTH6"); }
			set { SetField("INVOICE_MTH6", value); }
		}

		public double InvoiceMth7
		{
			get { return (double)GetField("INVOICE_MTH7"); }
			set { SetField("INVOICE_MTH7", value); }
		}

		public double InvoiceMth8
		{
			get { return (double)GetField("INVOICE_MTH8"); }
			set { SetField("INVOICE_MTH8", value); }
		}

		public double InvoiceMth9
		{
			get { return (double)GetField("INVOICE_MTH9"); }
			set { SetField("INVOICE_MTH9", value); }
		}

		public DateTime LastCreditRev
		{
			get { return (DateTime)GetField("LAST_CREDIT_REV"); }
			set { SetField("LAST_CREDIT_REV", value); }
		}

		public int LastHeader
		{
			get { return (int)GetField("LAST_HEADER"); }
			set { SetField("LAST_HEADER", value); }
		}

		public DateTime LastInvDate
		{
			get { return (DateTime)GetField("LAST_INV_DATE"); }
			set { SetField("LAST_INV_DATE", value); }
		}

		public DateTime LastPayDate
		{
			get { return (DateTime)GetField("LAST_PAY_DATE"); }
			set { SetField("LAST_PAY_DATE", value); }
		}

		public DateTime LastUpdated
		{
			get { return (DateTime)GetField("LAST_UPDATED"); }
			set { SetField("LAST_UPDATED", value); }
		}

		/// <summary>
		/// Unlike the other member dates, this is an int and not a DateTime, so the field has to
		/// hold a boxed int for the getter's cast to work.
		/// </summary>
		public int MemberReminderDate
		{
			get { return (int)GetField("MEMBER_REMINDER_DATE"); }
			set { SetField("MEMBER_REMINDER_DATE", value); }
		}

		public DateTime MemberRenewalDate
		{
			get { return (DateTime)GetField("MEMBER_RENEWAL_DATE"); }
			set { SetField("MEMBER_RENEWAL_DATE", value); }
		}

		public DateTime MemberSince
		{
			get { return (DateTime)GetField("MEMBER_SINCE"); }
			set { SetField("MEMBER_SINCE", value); }
		}

		/// <summary>
		/// MemoOffset and MemoSize are record fields and are independent of the Memo auto-property
		/// above. Assigning Memo changes neither of them.
		/// </summary>
		public int MemoOffset
		{
			get { return (int)GetField("MEMO_OFFSET"); }
			set { SetField("MEMO_OFFSET", value); }
		}

		public int MemoSize
		{
			get { return (int)GetField("MEMO_SIZE"); }
			set { SetField("MEMO_SIZE", value); }
		}

		public int Modify
		{
			get { return (int)GetField("MODIFY"); }
			set { SetField("MODIFY", value); }
		}

		/// <summary>
		/// Name passes its value straight to SetField. Only ContactName applies the 30-character
		/// cut and warning.
		/// </summary>
		public string Name
		{
			get { return (string)GetField("NAME"); }
			set { SetField("NAME", value); }
		}

		public DateTime NextCreditRev
		{
			get { return (DateTime)GetField("NEXT_CREDIT_REV"); }
			set { SetField("NEXT_CREDIT_REV", value); }
		}

		public int NoOfHeader
		{
			get { return (int)GetField("NO_OF_HEADER"); }
			set { SetField("NO_OF_HEADER", value); }
		}

		public byte OverrideProductNominal
		{
			get { return (byte)GetField("OVERRIDE_PRODUCT_NOMINAL"); }
			set { SetField("OVERRIDE_PRODUCT_NOMINAL", value); }
		}

		public byte OverrideProductTax
		{
			get { return (byte)GetField("OVERRIDE_PRODUCT_TAX"); }
			set { SetField("OVERRIDE_PRODUCT_TAX", value); }
		}

		public double PaymentBf
		{
			get { return (double)GetField("PAYMENT_BF"); }
			set { SetField("PAYMENT_BF", value); }
		}

		public double PaymentCf
		{
			get { return (double)GetField("PAYMENT_CF"); }
			set { SetField("PAYMENT_CF", value); }
		}

		public short PaymentDueDays
		{
			get { return (short)GetField("PAYMENT_DUE_DAYS"); }
			set { SetField("PAYMENT_DUE_DAYS", value); }
		}

		/// <summary>
		/// GetPaymentMth and SetPaymentMth cover indexes 1 to 12 by name, so SetPaymentMth(5,
		/// value) writes PAYMENT_MTH5 through PaymentMth5, whatever the declaration order below.
		/// </summary>
		public double GetPaymentMth(int index)
		{
			return (double)GetProperty(this, "PaymentMth" + index);
		}
		public void SetPaymentMth(int index, double value)
		{
			SetProperty(this, "PaymentMth" + index, value);
		}

		public double PaymentMth1
		{
			get { return (double)GetField("PAYMENT_MTH1"); }
			set { SetField("PAYMENT_MTH1", value); }
		}

		public double PaymentMth10
		{
			get { return (double)GetField("PAYMENT_MTH10"); }
			set { SetField("PAYMENT_MTH10", value); }
		}

		public double PaymentMth11
		{
			get { return (double)GetField("PAYMENT_MTH11"); }
			set { SetField("PAYMENT_MTH11", value); }
		}

		public double PaymentMth12
		{
			get { return (double)GetField("PAYMENT_MTH12"); }
			set { SetField("PAYMENT_MTH12", value); }
		}

		public double PaymentMth2
		{
			get { return (double)GetField("PAYMENT_MTH2"); }
			set { SetField("PAYMENT_MTH2", value); }
		}

		public double PaymentMth3
		{
			get { return (double)GetField("PAYMENT_MTH3"); }
			set { SetField("PAYMENT_MTH3", value); }
		}

		public double PaymentMth4
		{
			get { return (double)GetField("PAYMENT_MTH4"); }
			set { SetField("PAYMENT_MTH4", value); }
		}

		public double PaymentMth5
		{
			get { return (double)GetField("PAYMENT_MTH5"); }
			set { SetField("PAYMENT_MTH5", value); }
		}

		public double PaymentMth6
		{
			get { return (double)GetField("PAYMENT_MTH6"); }
			set { SetField("PAYMENT_MTH6", value); }
		}

		public double PaymentMth7
		{
			get { return (double)GetField("PAYMENT_MTH7"); }
			set { SetField("PAYMENT_MTH7", value); }
		}

		public double PaymentMth8
		{
			get { return (double)GetField("PAYMENT_MTH8"); }
			set { SetField("PAYMENT_MTH8", value); }
		}

		public double PaymentMth9
		{
			get { return (double)GetField("PAYMENT_MTH9"); }
			set { SetField("PAYMENT_MTH9", value); }
		}

		public int PaymentType
		{
			get { return (int)GetField("PAYMENT_TYPE"); }
			set { SetField("PAYMENT_TYPE", value); }
		}

		public string PriceListRef
		{
			get { return (string)GetField("PRICE_LIST_REF"); }
			set { SetField("PRICE_LIST_REF", value); }
		}

		public double PriorYear
		{
			get { return (double)GetField("PRIOR_YEAR"); }
			set { SetField("PRIOR_YEAR", value); }
		}

		public short PriorityTrader
		{
			get { return (short)GetField("PRIORITY_TRADER"); }
			set { SetField("PRIORITY_TRADER", value); }
		}

		public double ReceiptBf
		{
			get { return (double)GetField("RECEIPT_BF"); }
			set { SetField("RECEIPT_BF", value); }
		}

		public double ReceiptCf
		{
			get { return (double)GetField("RECEIPT_CF"); }
			set { SetField("RECEIPT_CF", value); }
		}

		/// <summary>
		/// The receipt months are the one monthly group declared in plain 1 to 12 order. As with
		/// the other groups, GetReceiptMth(9) builds "ReceiptMth9" and reads RECEIPT_MTH9.
		/// </summary>
		public double GetReceiptMth(int index)
		{
			return (double)GetProperty(this, "ReceiptMth" + index);
		}
		public void SetReceiptMth(int index, double value)
		{
			SetProperty(this, "ReceiptMth" + index, value);
		}

		public double ReceiptMth1
		{
			get { return (double)GetField("RECEIPT_MTH1"); }
			set { SetField("RECEIPT_MTH1", value); }
		}

		public double ReceiptMth2
		{
			get { return (double)GetField("RECEIPT_MTH2"); }
			set { SetField("RECEIPT_MTH2", value); }
		}

		public double ReceiptMth3
		{
			get { return (double)GetField("RECEIPT_MTH3"); }
			set { SetField("RECEIPT_MTH3", value); }
		}

		public double ReceiptMth4
		{
			get { return (double)GetField("RECEIPT_MTH4"); }
			set { SetField("RECEIPT_MTH4", value); }
		}

		public double ReceiptMth5
		{
			get { return (double)GetField("RECEIPT_MTH5"); }
			set { SetField("RECEIPT_MTH5", value); }
		}

		public double ReceiptMth6
		{
			get { return (double)GetField("RECEIPT_MTH6"); }
			set { SetField("RECEIPT_MTH6", value); }
		}

		public double ReceiptMth7
		{
			get { return (double)GetField("RECEIPT_MTH7"); }
			set { SetField("RECEIPT_MTH7", value); }
		}

		public double ReceiptMth8
		{
			get { return (double)GetField("RECEIPT_MTH8"); }
			set { SetField("RECEIPT_MTH8", value); }
		}

		public double ReceiptMth9
		{
			get { return (double)GetField("RECEIPT_MTH9"); }
			set { SetField("RECEIPT_MTH9", value); }
		}

		public double ReceiptMth10
		{
			get { return (double)GetField("RECEIPT_MTH10"); }
			set { SetField("RECEIPT_MTH10", value); }
		}

		public double ReceiptMth11
		{
			get { return (double)GetField("RECEIPT_MTH11"); }
			set { SetField("RECEIPT_MTH11", value); }
		}

		public double ReceiptMth12
		{
			get { return (double)GetField("RECEIPT_MTH12"); }
			set { SetField("RECEIPT_MTH12", value); }
		}

		/// <summary>
		/// The create and modify dates are written like any other field. Nothing in this class
		/// stamps them when AddNew or Update runs.
		/// </summary>
		public DateTime RecordCreateDate
		{
			get { return (DateTime)GetField("RECORD_CREATE_DATE"); }
			set { SetField("RECORD_CREATE_DATE", value); }
		}

		public short RecordDeleted
		{
			get { return (short)GetField("RECORD_DELETED"); }
			set { SetField("RECORD_DELETED", value); }
		}

		public DateTime RecordModifyDate
		{
			get { return (DateTime)GetField("RECORD_MODIFY_DATE"); }
			set { SetField("RECORD_MODIFY_DATE", value); }
		}

		public string SalesRep
		{
			get { return (string)GetField("SALES_REP"); }
			set { SetField("SALES_REP", value); }
		}

		public short SendInvoicesElectronically
		{
			get { return (short)GetField("SEND_INVOICES_ELECTRONICALLY"); }
			set { SetField("SEND_INVOICES_ELECTRONICALLY", value); }
		}

		public short SendLettersElectronically
		{
			get { return (short)GetField("SEND_LETTERS_ELECTRONICALLY"); }
			set { SetField("SEND_LETTERS_ELECTRONICALLY", value); }
		}

		/// <summary>
		/// The settlement rate and due days are separate fields, and nothing here checks them
		/// against each other or against DiscountRate.
		/// </summary>
		public double SettlementDiscRate
		{
			get { return (double)GetField("SETTLEMENT_DISC_RATE"); }
			set { SetField("SETTLEMENT_DISC_RATE", value); }
		}

		public short SettlementDueDays
		{
			get { return (short)GetField("SETTLEMENT_DUE_DAYS"); }
			set { SetField("SETTLEMENT_DUE_DAYS", value); }
		}

		public string Telephone
		{
			get { return (string)GetField("TELEPHONE"); }
			set { SetField("TELEPHONE", value); }
		}

		public string Telephone2
		{
			get { return (string)GetField("TELEPHONE_2"); }
			set { SetField("TELEPHONE_2", value); }
		}

		public string Terms
		{
			get { return (string)GetField("TERMS"); }
			set { SetField("TERMS", value); }
		}

		public short TermsAgreedFlag
		{
			get { return (short)GetField("TERMS_AGREED_FLAG"); }
			set { SetField("TERMS_AGREED_FLAG", value); }
		}

		public string TradeContact
		{
			get { return (string)GetField("TRADE_CONTACT"); }
			set { SetField("TRADE_CONTACT", value); }
		}

		/// <summary>
		/// Month-to-date and year-to-date turnover are stored as given. Neither is worked out here
		/// from the monthly invoice, payment or receipt values.
		/// </summary>
		public double TurnoverMtd
		{
			get { return (double)GetField("TURNOVER_MTD"); }
			set { SetField("TURNOVER_MTD", value); }
		}

		public double TurnoverYtd
		{
			get { return (double)GetField("TURNOVER_YTD"); }
			set { SetField("TURNOVER_YTD", value); }
		}

		public string VatRegNumber
		{
			get { return (string)GetField("VAT_REG_NUMBER"); }
			set { SetField("VAT_REG_NUMBER", value); }
		}

		public string Www
		{
			get { return (string)GetField("WWW"); }
			set { SetField("WWW", value); }
		}

		#endregion
	}
}
