/*
 * Presents one setup record as a typed, XML-serializable object. The constructor obtains a
 * SetupData object through CreateFileBaseObject, and Read and Write load or store a record by
 * number through it. Almost every property forwards to the inherited GetField or SetField with a
 * fixed upper-case column key and casts the value to the property's type. Indexed helpers such as
 * GetAddress build a property name from a prefix and a number, then reach the numbered properties
 * through GetProperty and SetProperty. A static resource manager is filled by OpenResources,
 * handed back by ReleaseResources and shared by all instances.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using System.ServiceProcess;

using FenveTec;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	#region S50 Setup Data Class
	/// <summary>
	/// The class that holds the setupdata
	/// </summary>
	[XmlRoot("SetupData")]
	public class S50SetupData : S50FileBase
	{
		/// <summary>
		/// The record object, created once in the constructor and never reassigned in this class.
		/// Read and Write both forward to it, so the constructor must have finished before either
		/// is called.
		/// </summary>
		private SetupData _object;	
		/// <summary>
		/// Only Dispose reads or writes this flag. It becomes true on the first Dispose call and
		/// stays true after that.
		/// </summary>
		private bool	_disposed = false;
		
		/// <summary>
		/// Static, so one manager is shared by every instance and by both static resource methods.
		/// It holds null until OpenResources assigns it through the out parameter.
		/// </summary>
		private static SDOFileResourceManager _rm = null;
		
		#region Resource clean up code
		/// <summary>
		/// Dispose of object
		/// </summary>
		/// <param name="disposing">If true then dispose, else not</param>
		protected override void Dispose(bool disposing)
		{
			if (!_disposed) 
			{
			}
			// The flag is set whether or not the check above passed. The base call below sits
			// outside that check, so a second Dispose still reaches base.Dispose.
			_disposed = true;
			// Passes the caller's disposing argument through unchanged, so the base class decides
			// what it releases.
			base.Dispose (disposing);
		}
		#endregion

		#region From/To XML Methods
		/// <summary>
		/// Convert a class's xml into class.
		/// Example use
		/// S50SetupData localdata = S50SetupData.FromXml(ref reader);
		/// </summary>
		/// <param name="reader">XmlReader object</param>
		public static S50SetupData FromXml(ref XmlReader reader)
		{
			// A fresh XMLBase helper is built on every call and dropped afterwards, so separate
			// FromXml calls share no helper state.
			XMLBase xb = new XMLBase();
			// The type argument makes the helper produce an S50SetupData, whose XmlRoot attribute
			// names the element SetupData. The reader goes by ref, so the caller's variable
			// reflects whatever reader state or instance the helper leaves behind.
			return xb.FromXml<S50SetupData>(ref reader);
		}	
		#endregion

		/// <summary>
		/// Kept in this object rather than behind a column key. A new instance reports "N" until
		/// the setter or incoming XML changes it.
		/// </summary>
		private string		_isMultiCurrency			= "N";
		
		#region Constructor
		/// <summary>
		/// Constructor
		/// </summary>
		public S50SetupData() : base()
		{
			// Runs before any member can touch _object. The explicit cast throws
			// InvalidCastException if CreateFileBaseObject returns something other than a
			// SetupData for the "SetupData" name.
			_object = (SetupData)CreateFileBaseObject("SetupData");
		}
		#endregion

		#region Resource Management (S50 Specific)
		/// <summary>
		/// String array of sage resources
		/// </summary>
		public static string[] FileResources
		{
			get
			{
				// Gives null on every call, so OpenResources hands the inherited overload a null
				// resource list rather than an array of names.
				return null;
			}
		}

		/// <summary>
		/// Static, so it can run before any instance exists. It pairs this class's FileResources
		/// with the shared _rm field.
		/// </summary>
		public static bool OpenResources()
		{
			// The out argument writes straight into the static _rm, replacing any manager stored
			// by an earlier call. The Boolean from the inherited overload is returned as is.
			return OpenResources(out _rm, FileResources);
		}

		public static bool ReleaseResources()
		{
			// Passes back the manager from the latest OpenResources call. If OpenResources has not
			// yet run, _rm is still null when it reaches the inherited overload.
			return ReleaseResources(_rm);
		}
		#endregion

		#region Data Access Methods (S50 Specific)
		/// <summary>
		/// The record number and the Boolean result pass straight through to the SetupData object.
		/// This class adds no range check, so 0 or a negative number reaches Read unchanged.
		/// </summary>
		public bool Read(Int32 lRecNo)
		{
			return _object.Read(lRecNo);
		}

		/// <summary>
		/// Mirror of Read for storing: the same record number goes through unchanged, and the
		/// SetupData object's success flag is returned to the caller.
		/// </summary>
		public bool Write(Int32 lRecNo)
		{
			return _object.Write(lRecNo);
		}

		#endregion

		// properties
	
		#region IsMultiCurrency (String) 
		[XmlAttribute()]
		public string IsMultiCurrency 
		{
			// This is the only property here that carries XmlAttribute, so XmlSerializer writes
			// and reads it as an attribute of the SetupData element. Its getter reads the local
			// field instead of calling GetField.
			get
			{
				return _isMultiCurrency;
			}
			set 
			{
				 // Accepts any string, null included. Nothing in this class limits it to "N" or to
				 // any fixed set of values.
				 _isMultiCurrency = value;
			}
		}
		#endregion		

		#region AccessRights (Int16)
		/// <summary>
		/// This shows the pattern of the column-backed properties: the getter fetches by key
		/// through GetField and casts, and the setter hands the value to SetField under the same
		/// key. Getter and setter must therefore keep identical keys.
		/// </summary>
		public Int16 AccessRights
		{
			get
			{
				// GetField is called on every read. This class caches nothing, so each read
				// reflects whatever GetField returns at that moment.
				return (Int16)GetField("ACCESS_RIGHTS");
			}
			set 
			{
				SetField("ACCESS_RIGHTS",value);
			}
		}
		#endregion		
	
	
		#region ActiveSearch (Byte)
		/// <summary>
		/// Byte holds 0 through 255. A caller with an int must cast explicitly, and in an unchecked
		/// context (Byte)300 wraps to 44 before the setter ever sees it.
		/// </summary>
		public Byte ActiveSearch
		{
			get
			{
				return (Byte)GetField("ACTIVE_SEARCH");
			}
			set 
			{
				SetField("ACTIVE_SEARCH",value);
			}
		}
		#endregion		
	
	
		#region Address (String, Index 1-5)
		/// <summary>
		/// Builds the property name by appending the index, so 2 gives "Address2". GetProperty
		/// resolves that name on this instance and the result is cast to string. Only 1 to 5 match
		/// properties declared below; 0 or 6 yield names like "Address6" that no property here
		/// carries.
		/// </summary>
		public string GetAddress(int index)
		{
			return (string)S50SetupData.GetProperty(this,"Address"+index);
		}

		/// <summary>
		/// Uses the same name building as GetAddress, so SetAddress(4, text) targets the Address4
		/// property and, through its key, the ADDRESS_4 column.
		/// </summary>
		public void SetAddress(int index, string value)
		{
			S50SetupData.SetProperty(this, "Address"+index, value);
		}

		/// <summary>
		/// Address1 to Address5 differ only in their numeric suffix, which is what lets GetAddress
		/// and SetAddress reach them by number. Renaming any of them breaks that lookup.
		/// </summary>
		public string Address1
		{
			get
			{
				return (string)GetField("ADDRESS_1");
			}
			set 
			{
				SetField("ADDRESS_1",value);
			}
		}

		public string Address2
		{
			get
			{
				return (string)GetField("ADDRESS_2");
			}
			set 
			{
				SetField("ADDRESS_2",value);
			}
		}

		public string Address3
		{
			get
			{
				return (string)GetField("ADDRESS_3");
			}
			set 
			{
				SetField("ADDRESS_3",value);
			}
		}

		public string Address4
		{
			get
			{
				return (string)GetField("ADDRESS_4");
			}
			set 
			{
				SetField("ADDRESS_4",value);
			}
		}

		public string Address5
		{
			get
			{
				return (string)GetField("ADDRESS_5");
			}
			set 
			{
				SetField("ADDRESS_5",value);
			}
		}
		#endregion		
	
	
		#region AddressOnStat (Byte)
		/// <summary>
		/// Keyed ADDRESS_ON_STAT, which is distinct from the ADDRESS_ON_STATIONERY key of the next
		/// property, so each of the two properties reads and writes its own column.
		/// </summary>
		public Byte AddressOnStat
		{
			get
			{
				return (Byte)GetField("ADDRESS_ON_STAT");
			}
			set 
			{
				SetField("ADDRESS_ON_STAT",value);
			}
		}
		#endregion		
	
	
		#region AddressOnStationery (Byte)
		public Byte AddressOnStationery
		{
			get
			{
				return (Byte)GetField("ADDRESS_ON_STATIONERY");
			}
			set 
			{
				SetField("ADDRESS_ON_STATIONERY",value);
			}
		}
		#endregion		
	
	
		#region AddressPrompt (String, Index 1-5)
		/// <summary>
		/// The name is the prefix "AddressPrompt" plus the index, so 5 gives "AddressPrompt5". The
		/// prefix must match the property names below exactly or the lookup finds nothing.
		/// </summary>
		public string GetAddressPrompt(int index)
		{
			return (string)S50SetupData.GetProperty(this,"AddressPrompt"+index);
		}

		/// <summary>
		/// Counterpart of GetAddressPrompt: the string value goes to SetProperty aimed at
		/// AddressPromptN for an index N from 1 to 5.
		/// </summary>
		public void SetAddressPrompt(int index, string value)
		{
			S50SetupData.SetProperty(this, "AddressPrompt"+index, value);
		}

		public string AddressPrompt1
		{
			get
			{
				return (string)GetField("ADDRESS_PROMPT_1");
			}
			set 
			{
				SetField("ADDRESS_PROMPT_1",value);
			}
		}

		public string AddressPrompt2
		{
			get
			{
				return (string)GetField("ADDRESS_PROMPT_2");
			}
			set 
			{
				SetField("ADDRESS_PROMPT_2",value);
			}
		}

		public string AddressPrompt3
		{
			get
			{
				return (string)GetField("ADDRESS_PROMPT_3");
			}
			set 
			{
				SetField("ADDRESS_PROMPT_3",value);
			}
		}

		public string AddressPrompt4
		{
			get
			{
				return (string)GetField("ADDRESS_PROMPT_4");
			}
			set 
			{
				SetField("ADDRESS_PROMPT_4",value);
			}
		}

		public string AddressPrompt5
		{
			get
			{
				return (string)GetField("ADDRESS_PROMPT_5");
			}
			set 
			{
				SetField("ADDRESS_PROMPT_5",value);
			}
		}
		#endregion		
	
	
		#region AgeDisputeCurrent (Int16)
		/// <summary>
		/// Int16 spans -32768 to 32767. Negative values are representable, and nothing in this
		/// class rejects them.
		/// </summary>
		public Int16 AgeDisputeCurrent
		{
			get
			{
				return (Int16)GetField("AGE_DISPUTE_CURRENT");
			}
			set 
			{
				SetField("AGE_DISPUTE_CURRENT",value);
			}
		}
		#endregion		
	
	
		#region AllCustomers (Byte)
		/// <summary>
		/// AllCustomers is a Byte while the next property, AllowNegativeStock, is an Int16. Copying
		/// from Int16 to Byte needs an explicit cast; Byte to Int16 does not.
		/// </summary>
		public Byte AllCustomers
		{
			get
			{
				return (Byte)GetField("ALL_CUSTOMERS");
			}
			set 
			{
				SetField("ALL_CUSTOMERS",value);
			}
		}
		#endregion		
	
	
		#region AllowNegativeStock (Int16)
		public Int16 AllowNegativeStock
		{
			get
			{
				return (Int16)GetField("ALLOW_NEGATIVE_STOCK");
			}
			set 
			{
				SetField("ALLOW_NEGATIVE_STOCK",value);
			}
		}
		#endregion		
	
	
		#region AllowOnHoldTransEntry (Int16)
		public Int16 AllowOnHoldTransEntry
		{
			get
			{
				return (Int16)GetField("ALLOW_ON_HOLD_TRANS_ENTRY");
			}
			set 
			{
				SetField("ALLOW_ON_HOLD_TRANS_ENTRY",value);
			}
		}
		#endregion		
	
	
		#region BaseCurrency (Int16)
		/// <summary>
		/// An Int16 here, whereas SalesCurrency and PurchaseCurrency are Byte. Copying this value
		/// into either needs a narrowing cast, and (Byte)260 gives 4 when unchecked.
		/// </summary>
		public Int16 BaseCurrency
		{
			get
			{
				return (Int16)GetField("BASE_CURRENCY");
			}
			set 
			{
				SetField("BASE_CURRENCY",value);
			}
		}
		#endregion		
	
	
		#region BudgetingType (Int16)
		public Int16 BudgetingType
		{
			get
			{
				return (Int16)GetField("BUDGETING_TYPE");
			}
			set 
			{
				SetField("BUDGETING_TYPE",value);
			}
		}
		#endregion		
	
	
		#region CashRegisterBank (String)
		/// <summary>
		/// String columns come back through a reference cast, so a null from GetField passes
		/// through as null. The value-type properties would throw on null instead.
		/// </summary>
		public string CashRegisterBank
		{
			get
			{
				return (string)GetField("CASH_REGISTER_BANK");
			}
			set 
			{
				SetField("CASH_REGISTER_BANK",value);
			}
		}
		#endregion		
	
	
		#region CashRegisterDiscrepenciesNom (String)
		public string CashRegisterDiscrepenciesNom
		{
			get
			{
				return (string)GetField("CASH_REGISTER_DISCREPENCIES_NOM");
			}
			set 
			{
				SetField("CASH_REGISTER_DISCREPENCIES_NOM",value);
			}
		}
		#endregion		
	
	
		#region CashRegisterSalesNom (String)
		public string CashRegisterSalesNom
		{
			get
			{
				return (string)GetField("CASH_REGISTER_SALES_NOM");
			}
			set 
			{
				SetField("CASH_REGISTER_SALES_NOM",value);
			}
		}
		#endregion		
	
	
		#region CashRegisterTaxInclusiveFlag (Byte)
		public Byte CashRegisterTaxInclusiveFlag
		{
			get
			{
				return (Byte)GetField("CASH_REGISTER_TAX_INCLUSIVE_FLAG");
			}
			set 
			{
				SetField("CASH_REGISTER_TAX_INCLUSIVE_FLAG",value);
			}
		}
		#endregion		
	
	
		#region CashRegisterTaxcode (Int16)
		public Int16 CashRegisterTaxcode
		{
			get
			{
				return (Int16)GetField("CASH_REGISTER_TAXCODE");
			}
			set 
			{
				SetField("CASH_REGISTER_TAXCODE",value);
			}
		}
		#endregion		
	
	
		#region CashsalesAddMessage (Int16)
		public Int16 CashsalesAddMessage
		{
			get
			{
				return (Int16)GetField("CASHSALES_ADD_MESSAGE");
			}
			set 
			{
				SetField("CASHSALES_ADD_MESSAGE",value);
			}
		}
		#endregion		
	
	
		#region CashsalesDefaultBank (String)
		public string CashsalesDefaultBank
		{
			get
			{
				return (string)GetField("CASHSALES_DEFAULT_BANK");
			}
			set 
			{
				SetField("CASHSALES_DEFAULT_BANK",value);
			}
		}
		#endregion		
	
	
		#region CashsalesMessage (String)
		public string CashsalesMessage
		{
			get
			{
				return (string)GetField("CASHSALES_MESSAGE");
			}
			set 
			{
				SetField("CASHSALES_MESSAGE",value);
			}
		}
		#endregion		
	
	
		#region CashsalesPrintGdn (Int16)
		public Int16 CashsalesPrintGdn
		{
			get
			{
				return (Int16)GetField("CASHSALES_PRINT_GDN");
			}
			set 
			{
				SetField("CASHSALES_PRINT_GDN",value);
			}
		}
		#endregion		
	
	
		#region CashsalesPrintInvoice (Int16)
		public Int16 CashsalesPrintInvoice
		{
			get
			{
				return (Int16)GetField("CASHSALES_PRINT_INVOICE");
			}
			set 
			{
				SetField("CASHSALES_PRINT_INVOICE",value);
			}
		}
		#endregion		
	
	
		#region CashsalesPrintSop (Int16)
		public Int16 CashsalesPrintSop
		{
			get
			{
				return (Int16)GetField("CASHSALES_PRINT_SOP");
			}
			set 
			{
				SetField("CASHSALES_PRINT_SOP",value);
			}
		}
		#endregion		
	
	
		#region CashsalesUseDefaultBank (Int16)
		public Int16 CashsalesUseDefaultBank
		{
			get
			{
				return (Int16)GetField("CASHSALES_USE_DEFAULT_BANK");
			}
			set 
			{
				SetField("CASHSALES_USE_DEFAULT_BANK",value);
			}
		}
		#endregion		
	
	
		#region CharityEnabled (Byte)
		public Byte CharityEnabled
		{
			get
			{
				return (Byte)GetField("CHARITY_ENABLED");
			}
			set 
			{
				SetField("CHARITY_ENABLED",value);
			}
		}
		#endregion		
	
	
		#region ChequeLines (Int16)
		public Int16 ChequeLines
		{
			get
			{
				return (Int16)GetField("CHEQUE_LINES");
			}
			set 
			{
				SetField("CHEQUE_LINES",value);
			}
		}
		#endregion		
	
	
		#region ClosedLedgerCheckDate (DateTime)
		/// <summary>
		/// DateTime is a value type, so this getter only succeeds when GetField yields a DateTime.
		/// A null cannot pass the cast and would throw rather than return a default date.
		/// </summary>
		public DateTime ClosedLedgerCheckDate
		{
			get
			{
				return (DateTime)GetField("CLOSED_LEDGER_CHECK_DATE");
			}
			set 
			{
				// The setter passes the DateTime as given; its Kind and time of day are not
				// normalised in this class.
				SetField("CLOSED_LEDGER_CHECK_DATE",value);
			}
		}
		#endregion		
	
	
		#region ClosedLedgerDateControlEnabled (Byte)
		public Byte ClosedLedgerDateControlEnabled
		{
			get
			{
				return (Byte)GetField("CLOSED_LEDGER_DATE_CONTROL_ENABLED");
			}
			set 
			{
				SetField("CLOSED_LEDGER_DATE_CONTROL_ENABLED",value);
			}
		}
		#endregion		
	
	
		#region Companyid (String)
		public string Companyid
		{
			get
			{
				return (string)GetField("COMPANYID");
			}
			set 
			{
				SetField("COMPANYID",value);
			}
		}
		#endregion		
	
	
		#region CountryCode (String)
		/// <summary>
		/// This is one of three country-code columns, alongside CUSTOMER_COUNTRY_CODE and
		/// SUPPLIER_COUNTRY_CODE. Each property reads only its own key, so none falls back to
		/// another when empty.
		/// </summary>
		public string CountryCode
		{
			get
			{
				return (string)GetField("COUNTRY_CODE");
			}
			set 
			{
				SetField("COUNTRY_CODE",value);
			}
		}
		#endregion		
	
	
		#region CreditChargeDep (Int16)
		public Int16 CreditChargeDep
		{
			get
			{
				return (Int16)GetField("CREDIT_CHARGE_DEP");
			}
			set 
			{
				SetField("CREDIT_CHARGE_DEP",value);
			}
		}
		#endregion		
	
	
		#region CreditRef (String)
		public string CreditRef
		{
			get
			{
				return (string)GetField("CREDIT_REF");
			}
			set 
			{
				SetField("CREDIT_REF",value);
			}
		}
		#endregion		
	
	
		#region CustomerCountryCode (String)
		public string CustomerCountryCode
		{
			get
			{
				return (string)GetField("CUSTOMER_COUNTRY_CODE");
			}
			set 
			{
				SetField("CUSTOMER_COUNTRY_CODE",value);
			}
		}
		#endregion		
	
	
		#region DefCourier (Int16)
		public Int16 DefCourier
		{
			get
			{
				return (Int16)GetField("DEF_COURIER");
			}
			set 
			{
				SetField("DEF_COURIER",value);
			}
		}
		#endregion		
	
	
		#region DefCreditBureau (Int16)
		public Int16 DefCreditBureau
		{
			get
			{
				return (Int16)GetField("DEF_CREDIT_BUREAU");
			}
			set 
			{
				SetField("DEF_CREDIT_BUREAU",value);
			}
		}
		#endregion		
	
	
		#region DefCustStatus (Int16)
		public Int16 DefCustStatus
		{
			get
			{
				return (Int16)GetField("DEF_CUST_STATUS");
			}
			set 
			{
				SetField("DEF_CUST_STATUS",value);
			}
		}
		#endregion		
	
	
		#region DefDeliveryTerms (String)
		public string DefDeliveryTerms
		{
			get
			{
				return (string)GetField("DEF_DELIVERY_TERMS");
			}
			set 
			{
				SetField("DEF_DELIVERY_TERMS",value);
			}
		}
		#endregion		
	
	
		#region DefDeliveryTermsForPurchases (String)
		public string DefDeliveryTermsForPurchases
		{
			get
			{
				return (string)GetField("DEF_DELIVERY_TERMS_FOR_PURCHASES");
			}
			set 
			{
				SetField("DEF_DELIVERY_TERMS_FOR_PURCHASES",value);
			}
		}
		#endregion		
	
	
		#region DefDeliveryTermsForSales (String)
		public string DefDeliveryTermsForSales
		{
			get
			{
				return (string)GetField("DEF_DELIVERY_TERMS_FOR_SALES");
			}
			set 
			{
				SetField("DEF_DELIVERY_TERMS_FOR_SALES",value);
			}
		}
		#endregion		
	
	
		#region DefNotc (String)
		public string DefNotc
		{
			get
			{
				return (string)GetField("DEF_NOTC");
			}
			set 
			{
				SetField("DEF_NOTC",value);
			}
		}
		#endregion		
	
	
		#region DefNotcForPurchases (String)
		public string DefNotcForPurchases
		{
			get
			{
				return (string)GetField("DEF_NOTC_FOR_PURCHASES");
			}
			set 
			{
				SetField("DEF_NOTC_FOR_PURCHASES",value);
			}
		}
		#endregion		
	
	
		#region DefNotcForSales (String)
		public string DefNotcForSales
		{
			get
			{
				return (string)GetField("DEF_NOTC_FOR_SALES");
			}
			set 
			{
				SetField("DEF_NOTC_FOR_SALES",value);
			}
		}
		#endregion		
	
	
		#region DefPurAddress (Int32)
		/// <summary>
		/// An Int32, unlike the Int16 used by most of the neighbouring Def properties. Its getter
		/// casts to Int32, so values beyond 32767 fit.
		/// </summary>
		public Int32 DefPurAddress
		{
			get
			{
				return (Int32)GetField("DEF_PUR_ADDRESS");
			}
			set 
			{
				SetField("DEF_PUR_ADDRESS",value);
			}
		}
		#endregion		
	
	
		#region DefSuppStatus (Int16)
		public Int16 DefSuppStatus
		{
			get
			{
				return (Int16)GetField("DEF_SUPP_STATUS");
			}
			set 
			{
				SetField("DEF_SUPP_STATUS",value);
			}
		}
		#endregion		
	
	
		#region DefaultChart (Int16)
		public Int16 DefaultChart
		{
			get
			{
				return (Int16)GetField("DEFAULT_CHART");
			}
			set 
			{
				SetField("DEFAULT_CHART",value);
			}
		}
		#endregion		
	
	
		#region DepartmentsLabel (String)
		public string DepartmentsLabel
		{
			get
			{
				return (string)GetField("DEPARTMENTS_LABEL");
			}
			set 
			{
				SetField("DEPARTMENTS_LABEL",value);
			}
		}
		#endregion		
	
	
		#region ECSalesBranchPostcode (String)
		/// <summary>
		/// The key is ECSALES_BRANCH_POSTCODE, with no underscore where the property's capitals
		/// might suggest one. Keys therefore cannot be derived mechanically from property names.
		/// </summary>
		public string ECSalesBranchPostcode
		{
			get
			{
				return (string)GetField("ECSALES_BRANCH_POSTCODE");
			}
			set 
			{
				SetField("ECSALES_BRANCH_POSTCODE",value);
			}
		}
		#endregion		
	
	
		#region EMail (String)
		/// <summary>
		/// Keyed E_MAIL, another key that is written out by hand rather than computed from the
		/// property name.
		/// </summary>
		public string EMail
		{
			get
			{
				return (string)GetField("E_MAIL");
			}
			set 
			{
				SetField("E_MAIL",value);
			}
		}
		#endregion		
	
	
		#region EnableProjectCosting (Byte)
		public Byte EnableProjectCosting
		{
			get
			{
				return (Byte)GetField("ENABLE_PROJECT_COSTING");
			}
			set 
			{
				SetField("ENABLE_PROJECT_COSTING",value);
			}
		}
		#endregion		
	
	
		#region EuroRate (Double)
		/// <summary>
		/// Double is binary floating point, so a rate such as 1.1 is held as its nearest
		/// representable value. Exact equality tests on it can fail after arithmetic.
		/// </summary>
		public Double EuroRate
		{
			get
			{
				return (Double)GetField("EURO_RATE");
			}
			set 
			{
				SetField("EURO_RATE",value);
			}
		}
		#endregion		
	
	
		#region ExcludeDisputed (Int16)
		public Int16 ExcludeDisputed
		{
			get
			{
				return (Int16)GetField("EXCLUDE_DISPUTED");
			}
			set 
			{
				SetField("EXCLUDE_DISPUTED",value);
			}
		}
		#endregion		
	
	
		#region ExcludeDoctor (Int16)
		public Int16 ExcludeDoctor
		{
			get
			{
				return (Int16)GetField("EXCLUDE_DOCTOR");
			}
			set 
			{
				SetField("EXCLUDE_DOCTOR",value);
			}
		}
		#endregion		
	
	
		#region Fax (String)
		public string Fax
		{
			get
			{
				return (string)GetField("FAX");
			}
			set 
			{
				SetField("FAX",value);
			}
		}
		#endregion		
	
	
		#region FinyearMonth (Byte)
		/// <summary>
		/// FinyearMonth is a Byte and FinyearYear below is an Int16. A year such as 2024 fits Int16
		/// (up to 32767) but not Byte (up to 255), and the two columns are read and written
		/// independently.
		/// </summary>
		public Byte FinyearMonth
		{
			get
			{
				return (Byte)GetField("FINYEAR_MONTH");
			}
			set 
			{
				SetField("FINYEAR_MONTH",value);
			}
		}
		#endregion		
	
	
		#region FinyearYear (Int16)
		public Int16 FinyearYear
		{
			get
			{
				return (Int16)GetField("FINYEAR_YEAR");
			}
			set 
			{
				SetField("FINYEAR_YEAR",value);
			}
		}
		#endregion		
	
	
		#region FixedassetsLabel (String)
		public string FixedassetsLabel
		{
			get
			{
				return (string)GetField("FIXEDASSETS_LABEL");
			}
			set 
			{
				SetField("FIXEDASSETS_LABEL",value);
			}
		}
		#endregion		
	
	
		#region FlatRateVatPercent (Double)
		/// <summary>
		/// Stored as a Double with no scaling in this class, so whatever form the caller supplies
		/// is written as given.
		/// </summary>
		public Double FlatRateVatPercent
		{
			get
			{
				return (Double)GetField("FLAT_RATE_VAT_PERCENT");
			}
			set 
			{
				SetField("FLAT_RATE_VAT_PERCENT",value);
			}
		}
		#endregion		
	
	
		#region GroupHistory (Int16)
		public Int16 GroupHistory
		{
			get
			{
				return (Int16)GetField("GROUP_HISTORY");
			}
			set 
			{
				SetField("GROUP_HISTORY",value);
			}
		}
		#endregion		
	
	
		#region InvShowSpecialCodes (Byte)
		public Byte InvShowSpecialCodes
		{
			get
			{
				return (Byte)GetField("INV_SHOW_SPECIAL_CODES");
			}
			set 
			{
				SetField("INV_SHOW_SPECIAL_CODES",value);
			}
		}
		#endregion		
	
	
		#region InvoiceCarrDept (Int16)
		public Int16 InvoiceCarrDept
		{
			get
			{
				return (Int16)GetField("INVOICE_CARR_DEPT");
			}
			set 
			{
				SetField("INVOICE_CARR_DEPT",value);
			}
		}
		#endregion		
	
	
		#region InvoiceCarrNet (Double)
		public Double InvoiceCarrNet
		{
			get
			{
				return (Double)GetField("INVOICE_CARR_NET");
			}
			set 
			{
				SetField("INVOICE_CARR_NET",value);
			}
		}
		#endregion		
	
	
		#region InvoiceCarrNominal (String)
		public string InvoiceCarrNominal
		{
			get
			{
				return (string)GetField("INVOICE_CARR_NOMINAL");
			}
			set 
			{
				SetField("INVOICE_CARR_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region InvoiceDefAcc (Byte)
		public Byte InvoiceDefAcc
		{
			get
			{
				return (Byte)GetField("INVOICE_DEF_ACC");
			}
			set 
			{
				SetField("INVOICE_DEF_ACC",value);
			}
		}
		#endregion		
	
	
		#region InvoiceDefQty (Byte)
		public Byte InvoiceDefQty
		{
			get
			{
				return (Byte)GetField("INVOICE_DEF_QTY");
			}
			set 
			{
				SetField("INVOICE_DEF_QTY",value);
			}
		}
		#endregion		
	
	
		#region InvoiceDefSrvtext (String)
		public string InvoiceDefSrvtext
		{
			get
			{
				return (string)GetField("INVOICE_DEF_SRVTEXT");
			}
			set 
			{
				SetField("INVOICE_DEF_SRVTEXT",value);
			}
		}
		#endregion		
	
	
		#region InvoiceDiscUnitprice (Byte)
		public Byte InvoiceDiscUnitprice
		{
			get
			{
				return (Byte)GetField("INVOICE_DISC_UNITPRICE");
			}
			set 
			{
				SetField("INVOICE_DISC_UNITPRICE",value);
			}
		}
		#endregion		
	
	
		#region InvoiceUpdOrderno (Byte)
		public Byte InvoiceUpdOrderno
		{
			get
			{
				return (Byte)GetField("INVOICE_UPD_ORDERNO");
			}
			set 
			{
				SetField("INVOICE_UPD_ORDERNO",value);
			}
		}
		#endregion		
	
	
		#region ItemAmendable (Int16)
		public Int16 ItemAmendable
		{
			get
			{
				return (Int16)GetField("ITEM_AMENDABLE");
			}
			set 
			{
				SetField("ITEM_AMENDABLE",value);
			}
		}
		#endregion		
	
	
		#region LastAuditCheck (DateTime)
		/// <summary>
		/// Like every DateTime column here, the setter accepts DateTime.MinValue or any other date.
		/// Nothing checks its order against the other Last dates.
		/// </summary>
		public DateTime LastAuditCheck
		{
			get
			{
				return (DateTime)GetField("LAST_AUDIT_CHECK");
			}
			set 
			{
				SetField("LAST_AUDIT_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastBackup (DateTime)
		public DateTime LastBackup
		{
			get
			{
				return (DateTime)GetField("LAST_BACKUP");
			}
			set 
			{
				SetField("LAST_BACKUP",value);
			}
		}
		#endregion		
	
	
		#region LastBankCheck (DateTime)
		public DateTime LastBankCheck
		{
			get
			{
				return (DateTime)GetField("LAST_BANK_CHECK");
			}
			set 
			{
				SetField("LAST_BANK_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastCheque (Int32)
		/// <summary>
		/// An Int32, so values up to 2,147,483,647 fit, whereas an Int16 column such as ChequeLines
		/// tops out at 32,767.
		/// </summary>
		public Int32 LastCheque
		{
			get
			{
				return (Int32)GetField("LAST_CHEQUE");
			}
			set 
			{
				SetField("LAST_CHEQUE",value);
			}
		}
		#endregion		
	
	
		#region LastClearAudit (DateTime)
		public DateTime LastClearAudit
		{
			get
			{
				return (DateTime)GetField("LAST_CLEAR_AUDIT");
			}
			set 
			{
				SetField("LAST_CLEAR_AUDIT",value);
			}
		}
		#endregion		
	
	
		#region LastInvoiceCheck (DateTime)
		public DateTime LastInvoiceCheck
		{
			get
			{
				return (DateTime)GetField("LAST_INVOICE_CHECK");
			}
			set 
			{
				SetField("LAST_INVOICE_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastMonthEnd (DateTime)
		public DateTime LastMonthEnd
		{
			get
			{
				return (DateTime)GetField("LAST_MONTH_END");
			}
			set 
			{
				SetField("LAST_MONTH_END",value);
			}
		}
		#endregion		
	
	
		#region LastNominalCheck (DateTime)
		public DateTime LastNominalCheck
		{
			get
			{
				return (DateTime)GetField("LAST_NOMINAL_CHECK");
			}
			set 
			{
				SetField("LAST_NOMINAL_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastPopCheck (DateTime)
		public DateTime LastPopCheck
		{
			get
			{
				return (DateTime)GetField("LAST_POP_CHECK");
			}
			set 
			{
				SetField("LAST_POP_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastPucrhaseCheck (DateTime)
		public DateTime LastPucrhaseCheck
		{
			get
			{
				return (DateTime)GetField("LAST_PUCRHASE_CHECK");
			}
			set 
			{
				SetField("LAST_PUCRHASE_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastRemittance (Int32)
		public Int32 LastRemittance
		{
			get
			{
				return (Int32)GetField("LAST_REMITTANCE");
			}
			set 
			{
				SetField("LAST_REMITTANCE",value);
			}
		}
		#endregion		
	
	
		#region LastSalesCheck (DateTime)
		public DateTime LastSalesCheck
		{
			get
			{
				return (DateTime)GetField("LAST_SALES_CHECK");
			}
			set 
			{
				SetField("LAST_SALES_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastSopCheck (DateTime)
		public DateTime LastSopCheck
		{
			get
			{
				return (DateTime)GetField("LAST_SOP_CHECK");
			}
			set 
			{
				SetField("LAST_SOP_CHECK",value);
			}
		}
		#endregion		
	
	
		#region LastStockCheck (DateTime)
		public DateTime LastStockCheck
		{
			get
			{
				return (DateTime)GetField("LAST_STOCK_CHECK");
			}
			set 
			{
				SetField("LAST_STOCK_CHECK",value);
			}
		}
		#endregion		
	
	
		#region MajorVersion (Byte)
		/// <summary>
		/// MajorVersion, MinorVersion and RevisionNo are three separate Byte columns, each 0 to
		/// 255. This class never combines them into one value.
		/// </summary>
		public Byte MajorVersion
		{
			get
			{
				return (Byte)GetField("MAJOR_VERSION");
			}
			set 
			{
				SetField("MAJOR_VERSION",value);
			}
		}
		#endregion		
	
	
		#region MinorVersion (Byte)
		public Byte MinorVersion
		{
			get
			{
				return (Byte)GetField("MINOR_VERSION");
			}
			set 
			{
				SetField("MINOR_VERSION",value);
			}
		}
		#endregion		
	
	
		#region Name (String)
		/// <summary>
		/// Maps to the NAME column like any other string property. It plays no part in the XML root
		/// name, which XmlRoot fixes as SetupData.
		/// </summary>
		public string Name
		{
			get
			{
				return (string)GetField("NAME");
			}
			set 
			{
				SetField("NAME",value);
			}
		}
		#endregion		
	
	
		#region NoRecurStartup (Byte)
		public Byte NoRecurStartup
		{
			get
			{
				return (Byte)GetField("NO_RECUR_STARTUP");
			}
			set 
			{
				SetField("NO_RECUR_STARTUP",value);
			}
		}
		#endregion		
	
	
		#region NoVatTaxCode (Int16)
		public Int16 NoVatTaxCode
		{
			get
			{
				return (Int16)GetField("NO_VAT_TAX_CODE");
			}
			set 
			{
				SetField("NO_VAT_TAX_CODE",value);
			}
		}
		#endregion		
	
	
		#region NoWarnVisaReceipt (Byte)
		public Byte NoWarnVisaReceipt
		{
			get
			{
				return (Byte)GetField("NO_WARN_VISA_RECEIPT");
			}
			set 
			{
				SetField("NO_WARN_VISA_RECEIPT",value);
			}
		}
		#endregion		
	
	
		#region NonVatableTaxCode (Int16)
		public Int16 NonVatableTaxCode
		{
			get
			{
				return (Int16)GetField("NON_VATABLE_TAX_CODE");
			}
			set 
			{
				SetField("NON_VATABLE_TAX_CODE",value);
			}
		}
		#endregion		
	
	
		#region OverrideStockDep (Byte)
		public Byte OverrideStockDep
		{
			get
			{
				return (Byte)GetField("OVERRIDE_STOCK_DEP");
			}
			set 
			{
				SetField("OVERRIDE_STOCK_DEP",value);
			}
		}
		#endregion		
	
	
		#region PopIntrastatEnabled (Byte)
		public Byte PopIntrastatEnabled
		{
			get
			{
				return (Byte)GetField("POP_INTRASTAT_ENABLED");
			}
			set 
			{
				SetField("POP_INTRASTAT_ENABLED",value);
			}
		}
		#endregion		
	
	
		#region PriceListPrices (Byte)
		public Byte PriceListPrices
		{
			get
			{
				return (Byte)GetField("PRICE_LIST_PRICES");
			}
			set 
			{
				SetField("PRICE_LIST_PRICES",value);
			}
		}
		#endregion		
	
	
		#region PrintCheque (Byte)
		public Byte PrintCheque
		{
			get
			{
				return (Byte)GetField("PRINT_CHEQUE");
			}
			set 
			{
				SetField("PRINT_CHEQUE",value);
			}
		}
		#endregion		
	
	
		#region PrintLaser (Byte)
		public Byte PrintLaser
		{
			get
			{
				return (Byte)GetField("PRINT_LASER");
			}
			set 
			{
				SetField("PRINT_LASER",value);
			}
		}
		#endregion		
	
	
		#region PrintPageThrow (Byte)
		public Byte PrintPageThrow
		{
			get
			{
				return (Byte)GetField("PRINT_PAGE_THROW");
			}
			set 
			{
				SetField("PRINT_PAGE_THROW",value);
			}
		}
		#endregion		
	
	
		#region PrintPlain (Byte)
		public Byte PrintPlain
		{
			get
			{
				return (Byte)GetField("PRINT_PLAIN");
			}
			set 
			{
				SetField("PRINT_PLAIN",value);
			}
		}
		#endregion		
	
	
		#region PrintPrefs (Int16)
		public Int16 PrintPrefs
		{
			get
			{
				return (Int16)GetField("PRINT_PREFS");
			}
			set 
			{
				SetField("PRINT_PREFS",value);
			}
		}
		#endregion		
	
	
		#region PrintQuick (Byte)
		public Byte PrintQuick
		{
			get
			{
				return (Byte)GetField("PRINT_QUICK");
			}
			set 
			{
				SetField("PRINT_QUICK",value);
			}
		}
		#endregion		
	
	
		#region ProductAnalysis (String, Index 1-3)
		/// <summary>
		/// The index range here is 1 to 3, not the 1 to 5 of the address helpers.
		/// GetProductAnalysis(3) builds "ProductAnalysis3", while 4 names no property of this
		/// class.
		/// </summary>
		public string GetProductAnalysis(int index)
		{
			return (string)S50SetupData.GetProperty(this,"ProductAnalysis"+index);
		}

		/// <summary>
		/// Uses the same prefix as the getter, so index 2 targets the same ProductAnalysis2
		/// property that GetProductAnalysis(2) reads.
		/// </summary>
		public void SetProductAnalysis(int index, string value)
		{
			S50SetupData.SetProperty(this, "ProductAnalysis"+index, value);
		}

		public string ProductAnalysis1
		{
			get
			{
				return (string)GetField("PRODUCT_ANALYSIS_1");
			}
			set 
			{
				SetField("PRODUCT_ANALYSIS_1",value);
			}
		}

		public string ProductAnalysis2
		{
			get
			{
				return (string)GetField("PRODUCT_ANALYSIS_2");
			}
			set 
			{
				SetField("PRODUCT_ANALYSIS_2",value);
			}
		}

		public string ProductAnalysis3
		{
			get
			{
				return (string)GetField("PRODUCT_ANALYSIS_3");
			}
			set 
			{
				SetField("PRODUCT_ANALYSIS_3",value);
			}
		}
		#endregion		
	
	
		#region ProgramType (Int16)
		public Int16 ProgramType
		{
			get
			{
				return (Int16)GetField("PROGRAM_TYPE");
			}
			set 
			{
				SetField("PROGRAM_TYPE",value);
			}
		}
		#endregion		
	
	
		#region ProjectCustom (String, Index 1-3)
		/// <summary>
		/// Takes the prefix "ProjectCustom" with indexes 1 to 3. For example, 1 builds
		/// "ProjectCustom1" and so reaches the PROJECT_CUSTOM_1 column through that property.
		/// </summary>
		public string GetProjectCustom(int index)
		{
			return (string)S50SetupData.GetProperty(this,"ProjectCustom"+index);
		}

		public void SetProjectCustom(int index, string value)
		{
			S50SetupData.SetProperty(this, "ProjectCustom"+index, value);
		}

		public string ProjectCustom1
		{
			get
			{
				return (string)GetField("PROJECT_CUSTOM_1");
			}
			set 
			{
				SetField("PROJECT_CUSTOM_1",value);
			}
		}

		public string ProjectCustom2
		{
			get
			{
				return (string)GetField("PROJECT_CUSTOM_2");
			}
			set 
			{
				SetField("PROJECT_CUSTOM_2",value);
			}
		}

		public string ProjectCustom3
		{
			get
			{
				return (string)GetField("PROJECT_CUSTOM_3");
			}
			set 
			{
				SetField("PROJECT_CUSTOM_3",value);
			}
		}
		#endregion		
	
	
		#region PurchaseAccountStatus (Int16)
		public Int16 PurchaseAccountStatus
		{
			get
			{
				return (Int16)GetField("PURCHASE_ACCOUNT_STATUS");
			}
			set 
			{
				SetField("PURCHASE_ACCOUNT_STATUS",value);
			}
		}
		#endregion		
	
	
		#region PurchaseAgedPayments (Int16)
		public Int16 PurchaseAgedPayments
		{
			get
			{
				return (Int16)GetField("PURCHASE_AGED_PAYMENTS");
			}
			set 
			{
				SetField("PURCHASE_AGED_PAYMENTS",value);
			}
		}
		#endregion		
	
	
		#region PurchaseAgreedTerms (Int16)
		public Int16 PurchaseAgreedTerms
		{
			get
			{
				return (Int16)GetField("PURCHASE_AGREED_TERMS");
			}
			set 
			{
				SetField("PURCHASE_AGREED_TERMS",value);
			}
		}
		#endregion		
	
	
		#region PurchaseAnalysis (String, Index 1-3)
		/// <summary>
		/// Purchase-side twin of GetSalesAnalysis, using the prefix "PurchaseAnalysis" and the same
		/// 1 to 3 range.
		/// </summary>
		public string GetPurchaseAnalysis(int index)
		{
			return (string)S50SetupData.GetProperty(this,"PurchaseAnalysis"+index);
		}

		public void SetPurchaseAnalysis(int index, string value)
		{
			S50SetupData.SetProperty(this, "PurchaseAnalysis"+index, value);
		}

		public string PurchaseAnalysis1
		{
			get
			{
				return (string)GetField("PURCHASE_ANALYSIS_1");
			}
			set 
			{
				SetField("PURCHASE_ANALYSIS_1",value);
			}
		}

		public string PurchaseAnalysis2
		{
			get
			{
				return (string)GetField("PURCHASE_ANALYSIS_2");
			}
			set 
			{
				SetField("PURCHASE_ANALYSIS_2",value);
			}
		}

		public string PurchaseAnalysis3
		{
			get
			{
				return (string)GetField("PURCHASE_ANALYSIS_3");
			}
			set 
			{
				SetField("PURCHASE_ANALYSIS_3",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCalMthAged (Byte)
		public Byte PurchaseCalMthAged
		{
			get
			{
				return (Byte)GetField("PURCHASE_CAL_MTH_AGED");
			}
			set 
			{
				SetField("PURCHASE_CAL_MTH_AGED",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCarrDept (Int16)
		public Int16 PurchaseCarrDept
		{
			get
			{
				return (Int16)GetField("PURCHASE_CARR_DEPT");
			}
			set 
			{
				SetField("PURCHASE_CARR_DEPT",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCarrNet (Double)
		public Double PurchaseCarrNet
		{
			get
			{
				return (Double)GetField("PURCHASE_CARR_NET");
			}
			set 
			{
				SetField("PURCHASE_CARR_NET",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCarrNominal (String)
		public string PurchaseCarrNominal
		{
			get
			{
				return (string)GetField("PURCHASE_CARR_NOMINAL");
			}
			set 
			{
				SetField("PURCHASE_CARR_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCreditLimit (Double)
		public Double PurchaseCreditLimit
		{
			get
			{
				return (Double)GetField("PURCHASE_CREDIT_LIMIT");
			}
			set 
			{
				SetField("PURCHASE_CREDIT_LIMIT",value);
			}
		}
		#endregion		
	
	
		#region PurchaseCurrency (Byte)
		/// <summary>
		/// A Byte here, although BaseCurrency is an Int16, so values above 255 cannot be stored in
		/// this column through the property.
		/// </summary>
		public Byte PurchaseCurrency
		{
			get
			{
				return (Byte)GetField("PURCHASE_CURRENCY");
			}
			set 
			{
				SetField("PURCHASE_CURRENCY",value);
			}
		}
		#endregion		
	
	
		#region PurchaseDaysToAge (Int16)
		public Int16 PurchaseDaysToAge
		{
			get
			{
				return (Int16)GetField("PURCHASE_DAYS_TO_AGE");
			}
			set 
			{
				SetField("PURCHASE_DAYS_TO_AGE",value);
			}
		}
		#endregion		
	
	
		#region PurchaseDepartment (Int16)
		public Int16 PurchaseDepartment
		{
			get
			{
				return (Int16)GetField("PURCHASE_DEPARTMENT");
			}
			set 
			{
				SetField("PURCHASE_DEPARTMENT",value);
			}
		}
		#endregion		
	
	
		#region PurchaseDiscType (Byte)
		public Byte PurchaseDiscType
		{
			get
			{
				return (Byte)GetField("PURCHASE_DISC_TYPE");
			}
			set 
			{
				SetField("PURCHASE_DISC_TYPE",value);
			}
		}
		#endregion		
	
	
		#region PurchaseDiscountVal (Double)
		/// <summary>
		/// Held apart from PURCHASE_DISC_TYPE. This class applies no rule linking the discount
		/// value to the discount type.
		/// </summary>
		public Double PurchaseDiscountVal
		{
			get
			{
				return (Double)GetField("PURCHASE_DISCOUNT_VAL");
			}
			set 
			{
				SetField("PURCHASE_DISCOUNT_VAL",value);
			}
		}
		#endregion		
	
	
		#region PurchaseDuedays (Int16)
		public Int16 PurchaseDuedays
		{
			get
			{
				return (Int16)GetField("PURCHASE_DUEDAYS");
			}
			set 
			{
				SetField("PURCHASE_DUEDAYS",value);
			}
		}
		#endregion		
	
	
		#region PurchaseFuture (Int16)
		public Int16 PurchaseFuture
		{
			get
			{
				return (Int16)GetField("PURCHASE_FUTURE");
			}
			set 
			{
				SetField("PURCHASE_FUTURE",value);
			}
		}
		#endregion		
	
	
		#region PurchaseHoldMail (Int16)
		public Int16 PurchaseHoldMail
		{
			get
			{
				return (Int16)GetField("PURCHASE_HOLD_MAIL");
			}
			set 
			{
				SetField("PURCHASE_HOLD_MAIL",value);
			}
		}
		#endregion		
	
	
		#region PurchaseNominal (String)
		public string PurchaseNominal
		{
			get
			{
				return (string)GetField("PURCHASE_NOMINAL");
			}
			set 
			{
				SetField("PURCHASE_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region PurchasePayDueDays (Int16)
		public Int16 PurchasePayDueDays
		{
			get
			{
				return (Int16)GetField("PURCHASE_PAY_DUE_DAYS");
			}
			set 
			{
				SetField("PURCHASE_PAY_DUE_DAYS",value);
			}
		}
		#endregion		
	
	
		#region PurchasePeriod (Int16, Index 1-4)
		/// <summary>
		/// Returns Int16, so the object from GetProperty is cast with (Int16). Index 2 builds
		/// "PurchasePeriod2", and valid indexes are 1 to 4.
		/// </summary>
		public Int16 GetPurchasePeriod(int index)
		{
			return (Int16)S50SetupData.GetProperty(this,"PurchasePeriod"+index);
		}

		/// <summary>
		/// Takes an Int16 directly, so a caller holding an int must narrow it first. Unchecked,
		/// (Int16)40000 becomes -25536 before it reaches SetProperty.
		/// </summary>
		public void SetPurchasePeriod(int index, Int16 value)
		{
			S50SetupData.SetProperty(this, "PurchasePeriod"+index, value);
		}

		public Int16 PurchasePeriod1
		{
			get
			{
				return (Int16)GetField("PURCHASE_PERIOD_1");
			}
			set 
			{
				SetField("PURCHASE_PERIOD_1",value);
			}
		}

		public Int16 PurchasePeriod2
		{
			get
			{
				return (Int16)GetField("PURCHASE_PERIOD_2");
			}
			set 
			{
				SetField("PURCHASE_PERIOD_2",value);
			}
		}

		public Int16 PurchasePeriod3
		{
			get
			{
				return (Int16)GetField("PURCHASE_PERIOD_3");
			}
			set 
			{
				SetField("PURCHASE_PERIOD_3",value);
			}
		}

		public Int16 PurchasePeriod4
		{
			get
			{
				return (Int16)GetField("PURCHASE_PERIOD_4");
			}
			set 
			{
				SetField("PURCHASE_PERIOD_4",value);
			}
		}
		#endregion		
	
	
		#region PurchaseSettDiscount (Double)
		public Double PurchaseSettDiscount
		{
			get
			{
				return (Double)GetField("PURCHASE_SETT_DISCOUNT");
			}
			set 
			{
				SetField("PURCHASE_SETT_DISCOUNT",value);
			}
		}
		#endregion		
	
	
		#region PurchaseTaxcode (Int16)
		public Int16 PurchaseTaxcode
		{
			get
			{
				return (Int16)GetField("PURCHASE_TAXCODE");
			}
			set 
			{
				SetField("PURCHASE_TAXCODE",value);
			}
		}
		#endregion		
	
	
		#region PurchaseTerms (String)
		public string PurchaseTerms
		{
			get
			{
				return (string)GetField("PURCHASE_TERMS");
			}
			set 
			{
				SetField("PURCHASE_TERMS",value);
			}
		}
		#endregion		
	
	
		#region RecordCreateDate (DateTime)
		/// <summary>
		/// No member of this class writes RECORD_CREATE_DATE except this setter.
		/// </summary>
		public DateTime RecordCreateDate
		{
			get
			{
				return (DateTime)GetField("RECORD_CREATE_DATE");
			}
			set 
			{
				SetField("RECORD_CREATE_DATE",value);
			}
		}
		#endregion		
	
	
		#region RecordDeleted (Int16)
		/// <summary>
		/// An Int16 column that Read and Write in this class do not consult; it is stored and
		/// returned like any other value.
		/// </summary>
		public Int16 RecordDeleted
		{
			get
			{
				return (Int16)GetField("RECORD_DELETED");
			}
			set 
			{
				SetField("RECORD_DELETED",value);
			}
		}
		#endregion		
	
	
		#region RecordModifyDate (DateTime)
		/// <summary>
		/// As with RecordCreateDate, changing other properties does not touch this column in this
		/// class; it changes only through this setter.
		/// </summary>
		public DateTime RecordModifyDate
		{
			get
			{
				return (DateTime)GetField("RECORD_MODIFY_DATE");
			}
			set 
			{
				SetField("RECORD_MODIFY_DATE",value);
			}
		}
		#endregion		
	
	
		#region RemittanceLinesPage (Int16)
		public Int16 RemittanceLinesPage
		{
			get
			{
				return (Int16)GetField("REMITTANCE_LINES_PAGE");
			}
			set 
			{
				SetField("REMITTANCE_LINES_PAGE",value);
			}
		}
		#endregion		
	
	
		#region ReportPosition (Byte)
		public Byte ReportPosition
		{
			get
			{
				return (Byte)GetField("REPORT_POSITION");
			}
			set 
			{
				SetField("REPORT_POSITION",value);
			}
		}
		#endregion		
	
	
		#region ReportsBanner (Int16)
		public Int16 ReportsBanner
		{
			get
			{
				return (Int16)GetField("REPORTS_BANNER");
			}
			set 
			{
				SetField("REPORTS_BANNER",value);
			}
		}
		#endregion		
	
	
		#region ReportsDisplay (Byte)
		public Byte ReportsDisplay
		{
			get
			{
				return (Byte)GetField("REPORTS_DISPLAY");
			}
			set 
			{
				SetField("REPORTS_DISPLAY",value);
			}
		}
		#endregion		
	
	
		#region ReportsEmail (Byte)
		public Byte ReportsEmail
		{
			get
			{
				return (Byte)GetField("REPORTS_EMAIL");
			}
			set 
			{
				SetField("REPORTS_EMAIL",value);
			}
		}
		#endregion		
	
	
		#region ReportsFile (Byte)
		public Byte ReportsFile
		{
			get
			{
				return (Byte)GetField("REPORTS_FILE");
			}
			set 
			{
				SetField("REPORTS_FILE",value);
			}
		}
		#endregion		
	
	
		#region ReportsPreview (Byte)
		public Byte ReportsPreview
		{
			get
			{
				return (Byte)GetField("REPORTS_PREVIEW");
			}
			set 
			{
				SetField("REPORTS_PREVIEW",value);
			}
		}
		#endregion		
	
	
		#region ReportsPrinter (Byte)
		public Byte ReportsPrinter
		{
			get
			{
				return (Byte)GetField("REPORTS_PRINTER");
			}
			set 
			{
				SetField("REPORTS_PRINTER",value);
			}
		}
		#endregion		
	
	
		#region RevisionNo (Byte)
		public Byte RevisionNo
		{
			get
			{
				return (Byte)GetField("REVISION_NO");
			}
			set 
			{
				SetField("REVISION_NO",value);
			}
		}
		#endregion		
	
	
		#region SalesAccountStatus (Int16)
		public Int16 SalesAccountStatus
		{
			get
			{
				return (Int16)GetField("SALES_ACCOUNT_STATUS");
			}
			set 
			{
				SetField("SALES_ACCOUNT_STATUS",value);
			}
		}
		#endregion		
	
	
		#region SalesAddDisc (Double, Index 1-10)
		/// <summary>
		/// Takes indexes 1 to 10. A two-digit index simply appends, so 10 gives "SalesAddDisc10",
		/// and the result is cast to Double.
		/// </summary>
		public Double GetSalesAddDisc(int index)
		{
			return (Double)S50SetupData.GetProperty(this,"SalesAddDisc"+index);
		}

		/// <summary>
		/// Pairs with GetSalesAddDisc, so SetSalesAddDisc(7, 2.5) targets SalesAddDisc7 and its
		/// SALES_ADD_DISC_7 column.
		/// </summary>
		public void SetSalesAddDisc(int index, Double value)
		{
			S50SetupData.SetProperty(this, "SalesAddDisc"+index, value);
		}

		public Double SalesAddDisc1
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_1");
			}
			set 
			{
				SetField("SALES_ADD_DISC_1",value);
			}
		}

		/// <summary>
		/// Declared right after SalesAddDisc1, out of numeric order. Declaration order plays no
		/// part in the indexed lookup, which goes by the full name.
		/// </summary>
		public Double SalesAddDisc10
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_10");
			}
			set 
			{
				SetField("SALES_ADD_DISC_10",value);
			}
		}

		public Double SalesAddDisc2
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_2");
			}
			set 
			{
				SetField("SALES_ADD_DISC_2",value);
			}
		}

		public Double SalesAddDisc3
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_3");
			}
			set 
			{
				SetField("SALES_ADD_DISC_3",value);
			}
		}

		public Double SalesAddDisc4
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_4");
			}
			set 
			{
				SetField("SALES_ADD_DISC_4",value);
			}
		}

		public Double SalesAddDisc5
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_5");
			}
			set 
			{
				SetField("SALES_ADD_DISC_5",value);
			}
		}

		public Double SalesAddDisc6
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_6");
			}
			set 
			{
				SetField("SALES_ADD_DISC_6",value);
			}
		}

		public Double SalesAddDisc7
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_7");
			}
			set 
			{
				SetField("SALES_ADD_DISC_7",value);
			}
		}

		public Double SalesAddDisc8
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_8");
			}
			set 
			{
				SetField("SALES_ADD_DISC_8",value);
			}
		}

		public Double SalesAddDisc9
		{
			get
			{
				return (Double)GetField("SALES_ADD_DISC_9");
			}
			set 
			{
				SetField("SALES_ADD_DISC_9",value);
			}
		}
		#endregion		
	
	
		#region SalesAgedPayments (Int16)
		public Int16 SalesAgedPayments
		{
			get
			{
				return (Int16)GetField("SALES_AGED_PAYMENTS");
			}
			set 
			{
				SetField("SALES_AGED_PAYMENTS",value);
			}
		}
		#endregion		
	
	
		#region SalesAgreedTerms (Int16)
		public Int16 SalesAgreedTerms
		{
			get
			{
				return (Int16)GetField("SALES_AGREED_TERMS");
			}
			set 
			{
				SetField("SALES_AGREED_TERMS",value);
			}
		}
		#endregion		
	
	
		#region SalesAmountSold (Double, Index 1-10)
		/// <summary>
		/// Uses the same scheme as GetSalesAddDisc with the prefix "SalesAmountSold".
		/// GetSalesAmountSold(7) reaches SalesAmountSold7 and returns its value as a Double.
		/// </summary>
		public Double GetSalesAmountSold(int index)
		{
			return (Double)S50SetupData.GetProperty(this,"SalesAmountSold"+index);
		}

		/// <summary>
		/// Stores a Double under "SalesAmountSold" plus the index. An index of 11 or more names no
		/// property here.
		/// </summary>
		public void SetSalesAmountSold(int index, Double value)
		{
			S50SetupData.SetProperty(this, "SalesAmountSold"+index, value);
		}

		public Double SalesAmountSold1
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_1");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_1",value);
			}
		}

		public Double SalesAmountSold10
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_10");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_10",value);
			}
		}

		public Double SalesAmountSold2
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_2");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_2",value);
			}
		}

		public Double SalesAmountSold3
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_3");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_3",value);
			}
		}

		public Double SalesAmountSold4
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_4");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_4",value);
			}
		}

		public Double SalesAmountSold5
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_5");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_5",value);
			}
		}

		public Double SalesAmountSold6
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_6");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_6",value);
			}
		}

		public Double SalesAmountSold7
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_7");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_7",value);
			}
		}

		public Double SalesAmountSold8
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_8");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_8",value);
			}
		}

		public Double SalesAmountSold9
		{
			get
			{
				return (Double)GetField("SALES_AMOUNT_SOLD_9");
			}
			set 
			{
				SetField("SALES_AMOUNT_SOLD_9",value);
			}
		}
		#endregion		
	
	
		#region SalesAnalysis (String, Index 1-3)
		/// <summary>
		/// The sales-side analysis helper, taking indexes 1 to 3 and the prefix "SalesAnalysis".
		/// </summary>
		public string GetSalesAnalysis(int index)
		{
			return (string)S50SetupData.GetProperty(this,"SalesAnalysis"+index);
		}

		public void SetSalesAnalysis(int index, string value)
		{
			S50SetupData.SetProperty(this, "SalesAnalysis"+index, value);
		}

		public string SalesAnalysis1
		{
			get
			{
				return (string)GetField("SALES_ANALYSIS_1");
			}
			set 
			{
				SetField("SALES_ANALYSIS_1",value);
			}
		}

		public string SalesAnalysis2
		{
			get
			{
				return (string)GetField("SALES_ANALYSIS_2");
			}
			set 
			{
				SetField("SALES_ANALYSIS_2",value);
			}
		}

		public string SalesAnalysis3
		{
			get
			{
				return (string)GetField("SALES_ANALYSIS_3");
			}
			set 
			{
				SetField("SALES_ANALYSIS_3",value);
			}
		}
		#endregion		
	
	
		#region SalesCalMthAged (Byte)
		public Byte SalesCalMthAged
		{
			get
			{
				return (Byte)GetField("SALES_CAL_MTH_AGED");
			}
			set 
			{
				SetField("SALES_CAL_MTH_AGED",value);
			}
		}
		#endregion		
	
	
		#region SalesCreditLimit (Double)
		public Double SalesCreditLimit
		{
			get
			{
				return (Double)GetField("SALES_CREDIT_LIMIT");
			}
			set 
			{
				SetField("SALES_CREDIT_LIMIT",value);
			}
		}
		#endregion		
	
	
		#region SalesCurrency (Byte)
		public Byte SalesCurrency
		{
			get
			{
				return (Byte)GetField("SALES_CURRENCY");
			}
			set 
			{
				SetField("SALES_CURRENCY",value);
			}
		}
		#endregion		
	
	
		#region SalesDaysToAge (Int16)
		public Int16 SalesDaysToAge
		{
			get
			{
				return (Int16)GetField("SALES_DAYS_TO_AGE");
			}
			set 
			{
				SetField("SALES_DAYS_TO_AGE",value);
			}
		}
		#endregion		
	
	
		#region SalesDefCallrate (Double)
		public Double SalesDefCallrate
		{
			get
			{
				return (Double)GetField("SALES_DEF_CALLRATE");
			}
			set 
			{
				SetField("SALES_DEF_CALLRATE",value);
			}
		}
		#endregion		
	
	
		#region SalesDepartment (Int16)
		public Int16 SalesDepartment
		{
			get
			{
				return (Int16)GetField("SALES_DEPARTMENT");
			}
			set 
			{
				SetField("SALES_DEPARTMENT",value);
			}
		}
		#endregion		
	
	
		#region SalesDiscType (Byte)
		public Byte SalesDiscType
		{
			get
			{
				return (Byte)GetField("SALES_DISC_TYPE");
			}
			set 
			{
				SetField("SALES_DISC_TYPE",value);
			}
		}
		#endregion		
	
	
		#region SalesDiscountVal (Double)
		public Double SalesDiscountVal
		{
			get
			{
				return (Double)GetField("SALES_DISCOUNT_VAL");
			}
			set 
			{
				SetField("SALES_DISCOUNT_VAL",value);
			}
		}
		#endregion		
	
	
		#region SalesDuedays (Int16)
		public Int16 SalesDuedays
		{
			get
			{
				return (Int16)GetField("SALES_DUEDAYS");
			}
			set 
			{
				SetField("SALES_DUEDAYS",value);
			}
		}
		#endregion		
	
	
		#region SalesFinanceRate (Double)
		public Double SalesFinanceRate
		{
			get
			{
				return (Double)GetField("SALES_FINANCE_RATE");
			}
			set 
			{
				SetField("SALES_FINANCE_RATE",value);
			}
		}
		#endregion		
	
	
		#region SalesFuture (Int16)
		public Int16 SalesFuture
		{
			get
			{
				return (Int16)GetField("SALES_FUTURE");
			}
			set 
			{
				SetField("SALES_FUTURE",value);
			}
		}
		#endregion		
	
	
		#region SalesHoldMail (Int16)
		public Int16 SalesHoldMail
		{
			get
			{
				return (Int16)GetField("SALES_HOLD_MAIL");
			}
			set 
			{
				SetField("SALES_HOLD_MAIL",value);
			}
		}
		#endregion		
	
	
		#region SalesLastFinDate (DateTime)
		public DateTime SalesLastFinDate
		{
			get
			{
				return (DateTime)GetField("SALES_LAST_FIN_DATE");
			}
			set 
			{
				SetField("SALES_LAST_FIN_DATE",value);
			}
		}
		#endregion		
	
	
		#region SalesNominal (String)
		public string SalesNominal
		{
			get
			{
				return (string)GetField("SALES_NOMINAL");
			}
			set 
			{
				SetField("SALES_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region SalesPayDueDays (Int16)
		public Int16 SalesPayDueDays
		{
			get
			{
				return (Int16)GetField("SALES_PAY_DUE_DAYS");
			}
			set 
			{
				SetField("SALES_PAY_DUE_DAYS",value);
			}
		}
		#endregion		
	
	
		#region SalesPeriod (Int16, Index 1-4)
		/// <summary>
		/// Covers four periods, indexes 1 to 4, returned as Int16. GetSalesPeriod(3) builds
		/// "SalesPeriod3" and casts whatever GetProperty returns for it.
		/// </summary>
		public Int16 GetSalesPeriod(int index)
		{
			return (Int16)S50SetupData.GetProperty(this,"SalesPeriod"+index);
		}

		/// <summary>
		/// The Int16 value is handed to SetProperty. Index 0 or 5 names no SalesPeriod property in
		/// this class.
		/// </summary>
		public void SetSalesPeriod(int index, Int16 value)
		{
			S50SetupData.SetProperty(this, "SalesPeriod"+index, value);
		}

		/// <summary>
		/// The four SalesPeriod properties map to SALES_PERIOD_1 through SALES_PERIOD_4 and are the
		/// targets that GetSalesPeriod and SetSalesPeriod reach by name.
		/// </summary>
		public Int16 SalesPeriod1
		{
			get
			{
				return (Int16)GetField("SALES_PERIOD_1");
			}
			set 
			{
				SetField("SALES_PERIOD_1",value);
			}
		}

		public Int16 SalesPeriod2
		{
			get
			{
				return (Int16)GetField("SALES_PERIOD_2");
			}
			set 
			{
				SetField("SALES_PERIOD_2",value);
			}
		}

		public Int16 SalesPeriod3
		{
			get
			{
				return (Int16)GetField("SALES_PERIOD_3");
			}
			set 
			{
				SetField("SALES_PERIOD_3",value);
			}
		}

		public Int16 SalesPeriod4
		{
			get
			{
				return (Int16)GetField("SALES_PERIOD_4");
			}
			set 
			{
				SetField("SALES_PERIOD_4",value);
			}
		}
		#endregion		
	
	
		#region SalesSettDiscount (Double)
		public Double SalesSettDiscount
		{
			get
			{
				return (Double)GetField("SALES_SETT_DISCOUNT");
			}
			set 
			{
				SetField("SALES_SETT_DISCOUNT",value);
			}
		}
		#endregion		
	
	
		#region SalesTaxcode (Int16)
		public Int16 SalesTaxcode
		{
			get
			{
				return (Int16)GetField("SALES_TAXCODE");
			}
			set 
			{
				SetField("SALES_TAXCODE",value);
			}
		}
		#endregion		
	
	
		#region SalesTerms (String)
		public string SalesTerms
		{
			get
			{
				return (string)GetField("SALES_TERMS");
			}
			set 
			{
				SetField("SALES_TERMS",value);
			}
		}
		#endregion		
	
	
		#region ShowReportBitmap (Byte)
		public Byte ShowReportBitmap
		{
			get
			{
				return (Byte)GetField("SHOW_REPORT_BITMAP");
			}
			set 
			{
				SetField("SHOW_REPORT_BITMAP",value);
			}
		}
		#endregion		
	
	
		#region SingleUserFlag (Int16)
		public Int16 SingleUserFlag
		{
			get
			{
				return (Int16)GetField("SINGLE_USER_FLAG");
			}
			set 
			{
				SetField("SINGLE_USER_FLAG",value);
			}
		}
		#endregion		
	
	
		#region SkeletonJournals (Int16)
		public Int16 SkeletonJournals
		{
			get
			{
				return (Int16)GetField("SKELETON_JOURNALS");
			}
			set 
			{
				SetField("SKELETON_JOURNALS",value);
			}
		}
		#endregion		
	
	
		#region SopIntrastatEnabled (Byte)
		public Byte SopIntrastatEnabled
		{
			get
			{
				return (Byte)GetField("SOP_INTRASTAT_ENABLED");
			}
			set 
			{
				SetField("SOP_INTRASTAT_ENABLED",value);
			}
		}
		#endregion		
	
	
		#region SpecialPrices (Byte)
		public Byte SpecialPrices
		{
			get
			{
				return (Byte)GetField("SPECIAL_PRICES");
			}
			set 
			{
				SetField("SPECIAL_PRICES",value);
			}
		}
		#endregion		
	
	
		#region StockcategoryLabel (String)
		public string StockcategoryLabel
		{
			get
			{
				return (string)GetField("STOCKCATEGORY_LABEL");
			}
			set 
			{
				SetField("STOCKCATEGORY_LABEL",value);
			}
		}
		#endregion		
	
	
		#region StockCategory (Int16)
		/// <summary>
		/// Not to be confused with StockcategoryLabel: this property is an Int16 under
		/// STOCK_CATEGORY, while the other is a string under STOCKCATEGORY_LABEL.
		/// </summary>
		public Int16 StockCategory
		{
			get
			{
				return (Int16)GetField("STOCK_CATEGORY");
			}
			set 
			{
				SetField("STOCK_CATEGORY",value);
			}
		}
		#endregion		
	
	
		#region StockDepartment (Int16)
		public Int16 StockDepartment
		{
			get
			{
				return (Int16)GetField("STOCK_DEPARTMENT");
			}
			set 
			{
				SetField("STOCK_DEPARTMENT",value);
			}
		}
		#endregion		
	
	
		#region StockDiscAName (String)
		/// <summary>
		/// Its key breaks the name pattern: StockDiscAName reads PRODUCT_DESCRIPTION_DISCOUNT_A
		/// rather than a STOCK_DISC key. The B to E properties below follow the same mapping.
		/// </summary>
		public string StockDiscAName
		{
			get
			{
				return (string)GetField("PRODUCT_DESCRIPTION_DISCOUNT_A");
			}
			set 
			{
				SetField("PRODUCT_DESCRIPTION_DISCOUNT_A",value);
			}
		}
		#endregion		
	
	
		#region StockDiscBName (String)
		public string StockDiscBName
		{
			get
			{
				return (string)GetField("PRODUCT_DESCRIPTION_DISCOUNT_B");
			}
			set 
			{
				SetField("PRODUCT_DESCRIPTION_DISCOUNT_B",value);
			}
		}
		#endregion		
	
	
		#region StockDiscCName (String)
		public string StockDiscCName
		{
			get
			{
				return (string)GetField("PRODUCT_DESCRIPTION_DISCOUNT_C");
			}
			set 
			{
				SetField("PRODUCT_DESCRIPTION_DISCOUNT_C",value);
			}
		}
		#endregion		
	
	
		#region StockDiscDName (String)
		public string StockDiscDName
		{
			get
			{
				return (string)GetField("PRODUCT_DESCRIPTION_DISCOUNT_D");
			}
			set 
			{
				SetField("PRODUCT_DESCRIPTION_DISCOUNT_D",value);
			}
		}
		#endregion		
	
	
		#region StockDiscEName (String)
		public string StockDiscEName
		{
			get
			{
				return (string)GetField("PRODUCT_DESCRIPTION_DISCOUNT_E");
			}
			set 
			{
				SetField("PRODUCT_DESCRIPTION_DISCOUNT_E",value);
			}
		}
		#endregion		
	
	
		#region StockNegativeCounter (Int32)
		/// <summary>
		/// An Int32 counter column. The setter stores whatever the caller supplies, and nothing in
		/// this class increments it.
		/// </summary>
		public Int32 StockNegativeCounter
		{
			get
			{
				return (Int32)GetField("STOCK_NEGATIVE_COUNTER");
			}
			set 
			{
				SetField("STOCK_NEGATIVE_COUNTER",value);
			}
		}
		#endregion		
	
	
		#region StockNominal (String)
		public string StockNominal
		{
			get
			{
				return (string)GetField("STOCK_NOMINAL");
			}
			set 
			{
				SetField("STOCK_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region StockPurchaseNominal (String)
		public string StockPurchaseNominal
		{
			get
			{
				return (string)GetField("STOCK_PURCHASE_NOMINAL");
			}
			set 
			{
				SetField("STOCK_PURCHASE_NOMINAL",value);
			}
		}
		#endregion		
	
	
		#region StockQtydp (Int16)
		/// <summary>
		/// StockQtydp and StockUnitdp are separate Int16 columns. This class applies neither to any
		/// quantity or price; it only stores them.
		/// </summary>
		public Int16 StockQtydp
		{
			get
			{
				return (Int16)GetField("STOCK_QTYDP");
			}
			set 
			{
				SetField("STOCK_QTYDP",value);
			}
		}
		#endregion		
	
	
		#region StockTaxcode (Int16)
		public Int16 StockTaxcode
		{
			get
			{
				return (Int16)GetField("STOCK_TAXCODE");
			}
			set 
			{
				SetField("STOCK_TAXCODE",value);
			}
		}
		#endregion		
	
	
		#region StockUnitdp (Int16)
		public Int16 StockUnitdp
		{
			get
			{
				return (Int16)GetField("STOCK_UNITDP");
			}
			set 
			{
				SetField("STOCK_UNITDP",value);
			}
		}
		#endregion		
	
	
		#region StockUnits (String)
		public string StockUnits
		{
			get
			{
				return (string)GetField("STOCK_UNITS");
			}
			set 
			{
				SetField("STOCK_UNITS",value);
			}
		}
		#endregion		
	
	
		#region SupplierCountryCode (String)
		public string SupplierCountryCode
		{
			get
			{
				return (string)GetField("SUPPLIER_COUNTRY_CODE");
			}
			set 
			{
				SetField("SUPPLIER_COUNTRY_CODE",value);
			}
		}
		#endregion		
	
	
		#region Telephone (String)
		/// <summary>
		/// Telephone and Telephone2 use the keys TELEPHONE and TELEPHONE_2. The first has no
		/// numeric suffix, and no indexed helper covers either.
		/// </summary>
		public string Telephone
		{
			get
			{
				return (string)GetField("TELEPHONE");
			}
			set 
			{
				SetField("TELEPHONE",value);
			}
		}
		#endregion		
	
	
		#region Telephone2 (String)
		public string Telephone2
		{
			get
			{
				return (string)GetField("TELEPHONE_2");
			}
			set 
			{
				SetField("TELEPHONE_2",value);
			}
		}
		#endregion		
	
	
		#region TermsWarning (Int16)
		public Int16 TermsWarning
		{
			get
			{
				return (Int16)GetField("TERMS_WARNING");
			}
			set 
			{
				SetField("TERMS_WARNING",value);
			}
		}
		#endregion		
	
	
		#region Timeslips (Byte)
		public Byte Timeslips
		{
			get
			{
				return (Byte)GetField("TIMESLIPS");
			}
			set 
			{
				SetField("TIMESLIPS",value);
			}
		}
		#endregion		
	
	
		#region TransferDefaults (Int16)
		public Int16 TransferDefaults
		{
			get
			{
				return (Int16)GetField("TRANSFER_DEFAULTS");
			}
			set 
			{
				SetField("TRANSFER_DEFAULTS",value);
			}
		}
		#endregion		
	
	
		#region UpdateActivityPosting (Int16)
		/// <summary>
		/// Begins a run of Update columns that are all Int16 except UpdateServiceText, which is a
		/// Byte. Each is read and written on its own, with no grouping in this class.
		/// </summary>
		public Int16 UpdateActivityPosting
		{
			get
			{
				return (Int16)GetField("UPDATE_ACTIVITY_POSTING");
			}
			set 
			{
				SetField("UPDATE_ACTIVITY_POSTING",value);
			}
		}
		#endregion		
	
	
		#region UpdateAgedModify (Int16)
		public Int16 UpdateAgedModify
		{
			get
			{
				return (Int16)GetField("UPDATE_AGED_MODIFY");
			}
			set 
			{
				SetField("UPDATE_AGED_MODIFY",value);
			}
		}
		#endregion		
	
	
		#region UpdateAgedPosting (Int16)
		public Int16 UpdateAgedPosting
		{
			get
			{
				return (Int16)GetField("UPDATE_AGED_POSTING");
			}
			set 
			{
				SetField("UPDATE_AGED_POSTING",value);
			}
		}
		#endregion		
	
	
		#region UpdateBalanceModify (Int16)
		public Int16 UpdateBalanceModify
		{
			get
			{
				return (Int16)GetField("UPDATE_BALANCE_MODIFY");
			}
			set 
			{
				SetField("UPDATE_BALANCE_MODIFY",value);
			}
		}
		#endregion		
	
	
		#region UpdateBalancePosting (Int16)
		public Int16 UpdateBalancePosting
		{
			get
			{
				return (Int16)GetField("UPDATE_BALANCE_POSTING");
			}
			set 
			{
				SetField("UPDATE_BALANCE_POSTING",value);
			}
		}
		#endregion		
	
	
		#region UpdateLazyAdd (Int16)
		public Int16 UpdateLazyAdd
		{
			get
			{
				return (Int16)GetField("UPDATE_LAZY_ADD");
			}
			set 
			{
				SetField("UPDATE_LAZY_ADD",value);
			}
		}
		#endregion		
	
	
		#region UpdateLazyModify (Int16)
		public Int16 UpdateLazyModify
		{
			get
			{
				return (Int16)GetField("UPDATE_LAZY_MODIFY");
			}
			set 
			{
				SetField("UPDATE_LAZY_MODIFY",value);
			}
		}
		#endregion		
	
	
		#region UpdateLazyPosting (Int16)
		public Int16 UpdateLazyPosting
		{
			get
			{
				return (Int16)GetField("UPDATE_LAZY_POSTING");
			}
			set 
			{
				SetField("UPDATE_LAZY_POSTING",value);
			}
		}
		#endregion		
	
	
		#region UpdateLedgerAdd (Int16)
		public Int16 UpdateLedgerAdd
		{
			get
			{
				return (Int16)GetField("UPDATE_LEDGER_ADD");
			}
			set 
			{
				SetField("UPDATE_LEDGER_ADD",value);
			}
		}
		#endregion		
	
	
		#region UpdateLedgerModify (Int16)
		public Int16 UpdateLedgerModify
		{
			get
			{
				return (Int16)GetField("UPDATE_LEDGER_MODIFY");
			}
			set 
			{
				SetField("UPDATE_LEDGER_MODIFY",value);
			}
		}
		#endregion		
	
	
		#region UpdateLedgerPosting (Int16)
		public Int16 UpdateLedgerPosting
		{
			get
			{
				return (Int16)GetField("UPDATE_LEDGER_POSTING");
			}
			set 
			{
				SetField("UPDATE_LEDGER_POSTING",value);
			}
		}
		#endregion		
	
	
		#region UpdateServiceText (Byte)
		public Byte UpdateServiceText
		{
			get
			{
				return (Byte)GetField("UPDATE_SERVICE_TEXT");
			}
			set 
			{
				SetField("UPDATE_SERVICE_TEXT",value);
			}
		}
		#endregion		
	
	
		#region ValidateVatNo (Byte)
		public Byte ValidateVatNo
		{
			get
			{
				return (Byte)GetField("VALIDATE_VAT_NO ");
			}
			set 
			{
				SetField("VALIDATE_VAT_NO ",value);
			}
		}
		#endregion		
	
	
		#region ValueDiscounts (Byte)
		public Byte ValueDiscounts
		{
			get
			{
				return (Byte)GetField("VALUE_DISCOUNTS");
			}
			set 
			{
				SetField("VALUE_DISCOUNTS",value);
			}
		}
		#endregion		
	
	
		#region VatCashFlag (Byte)
		public Byte VatCashFlag
		{
			get
			{
				return (Byte)GetField("VAT_CASH_FLAG");
			}
			set 
			{
				SetField("VAT_CASH_FLAG",value);
			}
		}
		#endregion		
	
	
		#region VatRegNumber (String)
		/// <summary>
		/// A string column read without trimming or format checks in this class.
		/// </summary>
		public string VatRegNumber
		{
			get
			{
				return (string)GetField("VAT_REG_NUMBER");
			}
			set 
			{
				SetField("VAT_REG_NUMBER",value);
			}
		}
		#endregion		
	
	
		#region VatRegisteredFlag (Byte)
		public Byte VatRegisteredFlag
		{
			get
			{
				return (Byte)GetField("VAT_REGISTERED_FLAG");
			}
			set 
			{
				SetField("VAT_REGISTERED_FLAG",value);
			}
		}
		#endregion		
	
	
		#region VatSchemeFlag (Byte)
		public Byte VatSchemeFlag
		{
			get
			{
				return (Byte)GetField("VAT_SCHEME_FLAG");
			}
			set 
			{
				SetField("VAT_SCHEME_FLAG",value);
			}
		}
		#endregion		
	
	
		#region WallBitmap (String)
		public string WallBitmap
		{
			get
			{
				return (string)GetField("WALL_BITMAP");
			}
			set 
			{
				SetField("WALL_BITMAP",value);
			}
		}
		#endregion		
	
	
		#region WallPos (Byte)
		public Byte WallPos
		{
			get
			{
				return (Byte)GetField("WALL_POS");
			}
			set 
			{
				SetField("WALL_POS",value);
			}
		}
		#endregion		
	
	
		#region WallShow (Byte)
		public Byte WallShow
		{
			get
			{
				return (Byte)GetField("WALL_SHOW");
			}
			set 
			{
				SetField("WALL_SHOW",value);
			}
		}
		#endregion		
	
	
		#region WelcomeScreenFlag (Int16)
		public Int16 WelcomeScreenFlag
		{
			get
			{
				return (Int16)GetField("WELCOME_SCREEN_FLAG");
			}
			set 
			{
				SetField("WELCOME_SCREEN_FLAG",value);
			}
		}
		#endregion		
	
	
		#region WizScaleCode (String)
		public string WizScaleCode
		{
			get
			{
				return (string)GetField("WIZ_SCALE_CODE");
			}
			set 
			{
				SetField("WIZ_SCALE_CODE",value);
			}
		}
		#endregion		
	
	
		#region WizScaleDate (DateTime)
		public DateTime WizScaleDate
		{
			get
			{
				return (DateTime)GetField("WIZ_SCALE_DATE");
			}
			set 
			{
				SetField("WIZ_SCALE_DATE",value);
			}
		}
		#endregion		
	
	
		#region WizStartBill (String)
		public string WizStartBill
		{
			get
			{
				return (string)GetField("WIZ_START_BILL");
			}
			set 
			{
				SetField("WIZ_START_BILL",value);
			}
		}
		#endregion		
	
	
		#region WizStartGroupBank (Int16)
		public Int16 WizStartGroupBank
		{
			get
			{
				return (Int16)GetField("WIZ_START_GROUP_BANK");
			}
			set 
			{
				SetField("WIZ_START_GROUP_BANK",value);
			}
		}
		#endregion		
	
	
		#region WizStartGroupPp (Int16)
		public Int16 WizStartGroupPp
		{
			get
			{
				return (Int16)GetField("WIZ_START_GROUP_PP");
			}
			set 
			{
				SetField("WIZ_START_GROUP_PP",value);
			}
		}
		#endregion		
	
	
		#region WizStartGroupSr (Int16)
		public Int16 WizStartGroupSr
		{
			get
			{
				return (Int16)GetField("WIZ_START_GROUP_SR");
			}
			set 
			{
				SetField("WIZ_START_GROUP_SR",value);
			}
		}
		#endregion		
	
	
		#region WizStartLastPos (Int16)
		public Int16 WizStartLastPos
		{
			get
			{
				return (Int16)GetField("WIZ_START_LAST_POS");
			}
			set 
			{
				SetField("WIZ_START_LAST_POS",value);
			}
		}
		#endregion		
	
	
		#region WizStartRun (Byte)
		public Byte WizStartRun
		{
			get
			{
				return (Byte)GetField("WIZ_START_RUN");
			}
			set 
			{
				SetField("WIZ_START_RUN",value);
			}
		}
		#endregion		
	
	
		#region WizStartSplits (Int16)
		public Int16 WizStartSplits
		{
			get
			{
				return (Int16)GetField("WIZ_START_SPLITS");
			}
			set 
			{
				SetField("WIZ_START_SPLITS",value);
			}
		}
		#endregion		
	
	
		#region WizStkCloseCode (String)
		public string WizStkCloseCode
		{
			get
			{
				return (string)GetField("WIZ_STK_CLOSE_CODE");
			}
			set 
			{
				SetField("WIZ_STK_CLOSE_CODE",value);
			}
		}
		#endregion		
	
	
		#region WizStkCloseVal (Double)
		public Double WizStkCloseVal
		{
			get
			{
				return (Double)GetField("WIZ_STK_CLOSE_VAL");
			}
			set 
			{
				SetField("WIZ_STK_CLOSE_VAL",value);
			}
		}
		#endregion		
	
	
		#region WizStkCode (String)
		public string WizStkCode
		{
			get
			{
				return (string)GetField("WIZ_STK_CODE");
			}
			set 
			{
				SetField("WIZ_STK_CODE",value);
			}
		}
		#endregion		
	
	
		#region WizStkDate (DateTime)
		public DateTime WizStkDate
		{
			get
			{
				return (DateTime)GetField("WIZ_STK_DATE");
			}
			set 
			{
				SetField("WIZ_STK_DATE",value);
			}
		}
		#endregion		
	
	
		#region WizVatAmount (Double)
		/// <summary>
		/// WizVatAmount, WizVatPurAmount and WizVatSalAmount are three independent Double columns.
		/// This class does not derive one from the other two.
		/// </summary>
		public Double WizVatAmount
		{
			get
			{
				return (Double)GetField("WIZ_VAT_AMOUNT");
			}
			set 
			{
				SetField("WIZ_VAT_AMOUNT",value);
			}
		}
		#endregion		
	
	
		#region WizVatCode (String)
		public string WizVatCode
		{
			get
			{
				return (string)GetField("WIZ_VAT_CODE");
			}
			set 
			{
				SetField("WIZ_VAT_CODE",value);
			}
		}
		#endregion		
	
	
		#region WizVatDate (DateTime)
		public DateTime WizVatDate
		{
			get
			{
				return (DateTime)GetField("WIZ_VAT_DATE");
			}
			set 
			{
				SetField("WIZ_VAT_DATE",value);
			}
		}
		#endregion		
	
	
		#region WizVatDateFrom (DateTime)
		/// <summary>
		/// WizVatDateFrom and WizVatDateTo are written separately. Nothing here requires the from
		/// date to come before the to date.
		/// </summary>
		public DateTime WizVatDateFrom
		{
			get
			{
				return (DateTime)GetField("WIZ_VAT_DATE_FROM");
			}
			set 
			{
				SetField("WIZ_VAT_DATE_FROM",value);
			}
		}
		#endregion		
	
	
		#region WizVatDateTo (DateTime)
		public DateTime WizVatDateTo
		{
			get
			{
				return (DateTime)GetField("WIZ_VAT_DATE_TO");
			}
			set 
			{
				SetField("WIZ_VAT_DATE_TO",value);
			}
		}
		#endregion		
	
	
		#region WizVatPurAmount (Double)
		public Double WizVatPurAmount
		{
			get
			{
				return (Double)GetField("WIZ_VAT_PUR_AMOUNT");
			}
			set 
			{
				SetField("WIZ_VAT_PUR_AMOUNT",value);
			}
		}
		#endregion		
	
	
		#region WizVatSalAmount (Double)
		public Double WizVatSalAmount
		{
			get
			{
				return (Double)GetField("WIZ_VAT_SAL_AMOUNT");
			}
			set 
			{
				SetField("WIZ_VAT_SAL_AMOUNT",value);
			}
		}
		#endregion		
	
	
		#region Www (String)
		/// <summary>
		/// The last column-backed property; like the other string properties, a null from GetField
		/// comes back as null.
		/// </summary>
		public string Www
		{
			get
			{
				return (string)GetField("WWW");
			}
			set 
			{
				SetField("WWW",value);
			}
		}
		#endregion		
	
	}
	#endregion
}
