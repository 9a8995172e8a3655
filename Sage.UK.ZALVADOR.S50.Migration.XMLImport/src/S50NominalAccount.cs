/*
 * Wraps one NominalRecord object as an XML-serialisable type. Each public record property forwards
 * to a named field through GetField and SetField, and casts the returned object back to the
 * property's own type. Construction creates the record in Create. By default it also calls AddNew,
 * so an instance built through the parameterless constructor has already started a new record
 * before any property is set. The month-indexed Get/Set method pairs build a property name from an
 * index and go through GetProperty and SetProperty, so they depend on the property names staying
 * exactly as declared. A static resource manager is shared by all instances; OpenResources fills
 * it and ReleaseResources hands it back.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using FenveTec;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	/// <summary>
	/// The root element is named NominalAccount. Properties marked XmlAttribute become attributes
	/// of that element. The other public read/write properties have no XML attribute and are
	/// written as child elements.
	/// </summary>
	[System.Xml.Serialization.XmlRootAttribute("NominalAccount")]
	public class S50NominalAccount : S50RecordBase
	{
		/// <summary>
		/// Assigned in Create, which both constructors call, before AddNew or Update can run. Both
		/// of those methods dereference it without a null check.
		/// </summary>
		private NominalRecord _object;
		private bool _disposed;

		/// <summary>
		/// One manager shared by every instance of the class. It stays null until OpenResources
		/// assigns it through its out parameter, so calling ReleaseResources first passes null to
		/// S50Base.
		/// </summary>
		static SDOFileResourceManager _rm;

		/// <summary>
		/// Repeated calls are allowed: the guarded block is entered only on the first call, but
		/// base.Dispose runs on every call and receives the same disposing flag each time.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (!_disposed)
			{
				// only dispose unmanaged resources. Do the managed code next time round.
			} // if disposed override onwards

			// Set before the base call, so if the base throws on the first call, a later call
			// still skips the guarded block.
			_disposed = true;
			// call the base clase implementation to do the managed code.
			base.Dispose(disposing);
		} // disposign override

		/// <summary>
		/// Reads one NominalAccount element through the generic XMLBase helper. The reader is
		/// passed by ref, so the helper works on the caller's own variable. A fresh XMLBase
		/// instance is made on each call.
		/// </summary>
		public static S50NominalAccount FromXml(ref System.Xml.XmlReader reader)
		{
			return new Sage.UK.ZALVADOR.S50.Migration.Common.XMLBase().FromXml<S50NominalAccount>(ref reader);
		}



		/// <summary>
		/// XML serialisation needs a public parameterless constructor. This one always passes true,
		/// so every instance made this way has AddNew called before any property setter can run.
		/// </summary>
		public S50NominalAccount()
			: base()
		{
			Create(true);
		}

		/// <summary>
		/// Passing false builds the record object without calling AddNew. The base constructor
		/// still runs implicitly before Create.
		/// </summary>
		public S50NominalAccount(bool addnewoncreation)
		{
			Create(addnewoncreation);
		}


		/// <summary>
		/// Obtains the record object by the name Nominalrecord and casts it to NominalRecord. A
		/// result of another type throws InvalidCastException here. A null result passes the cast
		/// but makes AddNew throw NullReferenceException. The field must be assigned before AddNew
		/// because AddNew dereferences it.
		/// </summary>
		private void Create(bool calladdnew)
		{
			_object = (NominalRecord)CreateRecordBaseObject("Nominalrecord");
			if (calladdnew)
				AddNew();
		} // create

		/// <summary>
		/// Names the two file resources this record type needs, for S50Base.OpenResources. A new
		/// array is built on every read, so a caller that edits the returned array does not affect
		/// later calls.
		/// </summary>
		public static string[] FileResources
		{
			get { return new string[] { "NominalData" ,"NominalIndex" }; }
		}

		/// <summary>
		/// Fills the shared _rm through the out parameter and returns the helper's result. A second
		/// call overwrites _rm, and the earlier manager is then no longer held by this class.
		/// </summary>
		public static bool OpenResources()
		{
			return S50Base.OpenResources(out _rm, FileResources);
		}

		/// <summary>
		/// Hands the shared manager to S50Base and returns its result. _rm is not reset here, so it
		/// still refers to the same object after the call.
		/// </summary>
		public static bool ReleaseResources()
		{
			return S50Base.ReleaseResources(_rm);
		}


		/// <summary>
		/// Forwards to the record object and returns its result unchanged. The parameterless
		/// constructor has already called this once by the time the caller receives the instance.
		/// </summary>
		public bool AddNew()
		{
			return _object.AddNew();
		}


		/// <summary>
		/// Forwards to the record object and returns its result unchanged. No member of this class
		/// calls it, so the caller must invoke it after setting properties.
		/// </summary>
		public bool Update()
		{
			return _object.Update();
		} // update

		#region methods

			#region custom methods
			/// <summary>
			/// A plain auto-property held on this object only, not routed through GetField. It
			/// travels in the XML as an attribute but this class never reads or writes it to a
			/// record field.
			/// </summary>
			[XmlAttribute]
			public int Id { get; set; }

			/// <summary>
			/// DefaultValue(-1) only tells an XML serialiser to leave the attribute out when the
			/// value is -1. It does not initialise the property, which starts at 0 because the
			/// auto-property has no initializer.
			/// </summary>
			[XmlAttribute()]
			[DefaultValue(-1)]
			public sbyte ControlAccountType { get; set; }

			/// <summary>
			/// Also held on this object only. With no XML attribute it is written as a child
			/// element, and XmlSerializer leaves that element out when the value is null.
			/// </summary>
			public string BalanceTransactionsExported { get; set; }


			#endregion
			/// <summary>
			/// Maps to ACCOUNT_REF and is written as an attribute. The cast to string lets a null
			/// field value come back as null instead of throwing.
			/// </summary>
			[System.Xml.Serialization.XmlAttributeAttribute()]
			public string AccountRef
			{
				get
				{
					return (string)GetField("ACCOUNT_REF");
				}
				set
				{
					SetField("ACCOUNT_REF", value);
				}
			}

			/// <summary>
			/// The getter unboxes the field value straight to sbyte, so the field must hold a boxed
			/// sbyte. A boxed int or short holding the same number, say 3, throws
			/// InvalidCastException, and a null value throws NullReferenceException.
			/// </summary>
			[System.Xml.Serialization.XmlAttributeAttribute()]
			public sbyte AccountType
			{
				get
				{
					return (sbyte)GetField("ACCOUNT_TYPE");
				}
				set
				{
					SetField("ACCOUNT_TYPE", value);
				}
			}
			/// <summary>
			/// From AuditRef on, every record property except Name has no XML attribute, so each is
			/// written as a child element rather than an attribute.
			/// </summary>
			public string AuditRef
			{
				get
				{
					return (string)GetField("AUDIT_REF");
				}
				set
				{
					SetField("AUDIT_REF", value);
				}
			}

			/// <summary>
			/// This and every double property below unbox the field value to double. A boxed float
			/// or decimal of the same amount, say 12.5, throws InvalidCastException rather than
			/// converting.
			/// </summary>
			public double Balance
			{
				get
				{
					return (double)GetField("BALANCE");
				}
				set
				{
					SetField("BALANCE", value);
				}
			}

			/// <summary>
			/// Maps to BALANCE_BF. Like BalanceFuture below, it is a single field with no month
			/// index.
			/// </summary>
			public double BalanceBf
			{
				get
				{
					return (double)GetField("BALANCE_BF");
				}
				set
				{
					SetField("BALANCE_BF", value);
				}
			}

			public double BalanceFuture
			{
				get
				{
					return (double)GetField("BALANCE_FUTURE");
				}
				set
				{
					SetField("BALANCE_FUTURE", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetBalanceMth(int index)
			{
				// Builds the property name from the index, so 3 gives BalanceMth3, and reads it
				// through GetProperty on this instance. Only indexes 1 to 12 name one of the
				// BalanceMth properties declared here.
				return GetProperty(this, "BalanceMth" + index);
			}

			/// <summary>
			/// Counterpart of GetBalanceMth: index 12 gives BalanceMth12, whose setter writes
			/// BALANCE_MTH12. Renaming any BalanceMthN property breaks this lookup without a
			/// compile error.
			/// </summary>
			public void SetBalanceMth(int index, double value)
			{
				SetProperty(this, "BalanceMth" + index, value);
			} // setbalancemth
			/// <summary>
			/// BalanceMth1 to BalanceMth12 each map to BALANCE_MTHn with the same n. They are
			/// declared in the order 1, 10, 11, 12, 2 and so on. That order does not matter to the
			/// index methods because those look properties up by name.
			/// </summary>
			public double BalanceMth1
			{
				get
				{
					return (double)GetField("BALANCE_MTH1");
				}
				set
				{
					SetField("BALANCE_MTH1", value);
				}
			}

			public double BalanceMth10
			{
				get
				{
					return (double)GetField("BALANCE_MTH10");
				}
				set
				{
					SetField("BALANCE_MTH10", value);
				}
			}

			public double BalanceMth11
			{
				get
				{
					return (double)GetField("BALANCE_MTH11");
				}
				set
				{
					SetField("BALANCE_MTH11", value);
				}
			}

			public double BalanceMth12
			{
				get
				{
					return (double)GetField("BALANCE_MTH12");
				}
				set
				{
					SetField("BALANCE_MTH12", value);
				}
			}

			public double BalanceMth2
			{
				get
				{
					return (double)GetField("BALANCE_MTH2");
				}
				set
				{
					SetField("BALANCE_MTH2", value);
				}
			}

			public double BalanceMth3
			{
				get
				{
					return (double)GetField("BALANCE_MTH3");
				}
				set
				{
					SetField("BALANCE_MTH3", value);
				}
			}

			public double BalanceMth4
			{
				get
				{
					return (double)GetField("BALANCE_MTH4");
				}
				set
				{
					SetField("BALANCE_MTH4", value);
				}
			}

			public double BalanceMth5
			{
				get
				{
					return (double)GetField("BALANCE_MTH5");
				}
				set
				{
					SetField("BALANCE_MTH5", value);
				}
			}

			public double BalanceMth6
			{
				get
				{
					return (double)GetField("BALANCE_MTH6");
				}
				set
				{
					SetField("BALANCE_MTH6", value);
				}
			}

			public double BalanceMth7
			{
				get
				{
					return (double)GetField("BALANCE_MTH7");
				}
				set
				{
					SetField("BALANCE_MTH7", value);
				}
			}

			public double BalanceMth8
			{
				get
				{
					return (double)GetField("BALANCE_MTH8");
				}
				set
				{
					SetField("BALANCE_MTH8", value);
				}
			}

			public double BalanceMth9
			{
				get
				{
					return (double)GetField("BALANCE_MTH9");
				}
				set
				{
					SetField("BALANCE_MTH9", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetBudgetMth(int index)
			{
				// Same naming scheme as the balance pair: index 7 gives BudgetMth7, which reads
				// BUDGET_MTH7.
				return GetProperty(this, "BudgetMth" + index);
			}

			/// <summary>
			/// Resolves the setter by name, so the value reaches SetField through the matching
			/// BudgetMthN property rather than directly.
			/// </summary>
			public void SetBudgetMth(int index, double value)
			{
				SetProperty(this, "BudgetMth" + index, value);
			} // setbudgetmth
			/// <summary>
			/// BudgetMth1 to BudgetMth12 map to BUDGET_MTH1 to BUDGET_MTH12, matching the names
			/// that GetBudgetMth and SetBudgetMth build.
			/// </summary>
			public double BudgetMth1
			{
				get
				{
					return (double)GetField("BUDGET_MTH1");
				}
				set
				{
					SetField("BUDGET_MTH1", value);
				}
			}

			public double BudgetMth10
			{
				get
				{
					return (double)GetField("BUDGET_MTH10");
				}
				set
				{
					SetField("BUDGET_MTH10", value);
				}
			}

			public double BudgetMth11
			{
				get
				{
					return (double)GetField("BUDGET_MTH11");
				}
				set
				{
					SetField("BUDGET_MTH11", value);
				}
			}

			public double BudgetMth12
			{
				get
				{
					return (double)GetField("BUDGET_MTH12");
				}
				set
				{
					SetField("BUDGET_MTH12", value);
				}
			}

			public double BudgetMth2
			{
				get
				{
					return (double)GetField("BUDGET_MTH2");
				}
				set
				{
					SetField("BUDGET_MTH2", value);
				}
			}

			public double BudgetMth3
			{
				get
				{
					return (double)GetField("BUDGET_MTH3");
				}
				set
				{
					SetField("BUDGET_MTH3", value);
				}
			}

			public double BudgetMth4
			{
				get
				{
					return (double)GetField("BUDGET_MTH4");
				}
				set
				{
					SetField("BUDGET_MTH4", value);
				}
			}

			public double BudgetMth5
			{
				get
				{
					return (double)GetField("BUDGET_MTH5");
				}
				set
				{
					SetField("BUDGET_MTH5", value);
				}
			}

			public double BudgetMth6
			{
				get
				{
					return (double)GetField("BUDGET_MTH6");
				}
				set
				{
					SetField("BUDGET_MTH6", value);
				}
			}

			public double BudgetMth7
			{
				get
				{
					return (double)GetField("BUDGET_MTH7");
				}
				set
				{
					SetField("BUDGET_MTH7", value);
				}
			}

			public double BudgetMth8
			{
				get
				{
					return (double)GetField("BUDGET_MTH8");
				}
				set
				{
					SetField("BUDGET_MTH8", value);
				}
			}

			public double BudgetMth9
			{
				get
				{
					return (double)GetField("BUDGET_MTH9");
				}
				set
				{
					SetField("BUDGET_MTH9", value);
				}
			}

			/// <summary>
			/// Single field with no month index. CreditFuture, DebitBf and DebitFuture follow the
			/// same one-to-one mapping.
			/// </summary>
			public double CreditBf
			{
				get
				{
					return (double)GetField("CREDIT_BF");
				}
				set
				{
					SetField("CREDIT_BF", value);
				}
			}

			public double CreditFuture
			{
				get
				{
					return (double)GetField("CREDIT_FUTURE");
				}
				set
				{
					SetField("CREDIT_FUTURE", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetCreditMth(int index)
			{
				// Index 1 gives CreditMth1 and hence CREDIT_MTH1. An index of 0 or 13 names no
				// property in this class.
				return GetProperty(this, "CreditMth" + index);
			}

			/// <summary>
			/// Writes through the property found by name, so CreditMthN and this method stay in
			/// step only while the property names keep the CreditMth prefix.
			/// </summary>
			public void SetCreditMth(int index, double value)
			{
				SetProperty(this, "CreditMth" + index, value);
			} // setcreditmth
			public double CreditMth1
			{
				get
				{
					return (double)GetField("CREDIT_MTH1");
				}
				set
				{
					SetField("CREDIT_MTH1", value);
				}
			}

			public double CreditMth10
			{
				get
				{
					return (double)GetField("CREDIT_MTH10");
				}
				set
				{
					SetField("CREDIT_MTH10", value);
				}
			}

			public double CreditMth11
			{
				get
				{
					return (double)GetField("CREDIT_MTH11");
				}
				set
				{
					SetField("CREDIT_MTH11", value);
				}
			}

			public double CreditMth12
			{
				get
				{
					return (double)GetField("CREDIT_MTH12");
				}
				set
				{
					SetField("CREDIT_MTH12", value);
				}
			}

			public double CreditMth2
			{
				get
				{
					return (double)GetField("CREDIT_MTH2");
				}
				set
				{
					SetField("CREDIT_MTH2", value);
				}
			}

			public double CreditMth3
			{
				get
				{
					return (double)GetField("CREDIT_MTH3");
				}
				set
				{
					SetField("CREDIT_MTH3", value);
				}
			}

			public double CreditMth4
			{
				get
				{
					return (double)GetField("CREDIT_MTH4");
				}
				set
				{
					SetField("CREDIT_MTH4", value);
				}
			}

			public double CreditMth5
			{
				get
				{
					return (double)GetField("CREDIT_MTH5");
				}
				set
				{
					SetField("CREDIT_MTH5", value);
				}
			}

			public double CreditMth6
			{
				get
				{
					return (double)GetField("CREDIT_MTH6");
				}
				set
				{
					SetField("CREDIT_MTH6", value);
				}
			}

			public double CreditMth7
			{
				get
				{
					return (double)GetField("CREDIT_MTH7");
				}
				set
				{
					SetField("CREDIT_MTH7", value);
				}
			}

			public double CreditMth8
			{
				get
				{
					return (double)GetField("CREDIT_MTH8");
				}
				set
				{
					SetField("CREDIT_MTH8", value);
				}
			}

			public double CreditMth9
			{
				get
				{
					return (double)GetField("CREDIT_MTH9");
				}
				set
				{
					SetField("CREDIT_MTH9", value);
				}
			}

			public double DebitBf
			{
				get
				{
					return (double)GetField("DEBIT_BF");
				}
				set
				{
					SetField("DEBIT_BF", value);
				}
			}

			public double DebitFuture
			{
				get
				{
					return (double)GetField("DEBIT_FUTURE");
				}
				set
				{
					SetField("DEBIT_FUTURE", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetDebitMth(int index)
			{
				// Index 10 gives DebitMth10, read from DEBIT_MTH10. The index is appended as plain
				// decimal digits with no padding, so 1 gives DebitMth1, not DebitMth01.
				return GetProperty(this, "DebitMth" + index);
			}

			/// <summary>
			/// Counterpart of GetDebitMth, going through the DebitMthN setter found by name.
			/// </summary>
			public void SetDebitMth(int index, double value)
			{
				SetProperty(this, "DebitMth" + index, value);
			} // setdebitmth
			public double DebitMth1
			{
				get
				{
					return (double)GetField("DEBIT_MTH1");
				}
				set
				{
					SetField("DEBIT_MTH1", value);
				}
			}

			public double DebitMth10
			{
				get
				{
					return (double)GetField("DEBIT_MTH10");
				}
				set
				{
					SetField("DEBIT_MTH10", value);
				}
			}

			public double DebitMth11
			{
				get
				{
					return (double)GetField("DEBIT_MTH11");
				}
				set
				{
					SetField("DEBIT_MTH11", value);
				}
			}

			public double DebitMth12
			{
				get
				{
					return (double)GetField("DEBIT_MTH12");
				}
				set
				{
					SetField("DEBIT_MTH12", value);
				}
			}

			public double DebitMth2
			{
				get
				{
					return (double)GetField("DEBIT_MTH2");
				}
				set
				{
					SetField("DEBIT_MTH2", value);
				}
			}

			public double DebitMth3
			{
				get
				{
					return (double)GetField("DEBIT_MTH3");
				}
				set
				{
					SetField("DEBIT_MTH3", value);
				}
			}

			public double DebitMth4
			{
				get
				{
					return (double)GetField("DEBIT_MTH4");
				}
				set
				{
					SetField("DEBIT_MTH4", value);
				}
			}

			public double DebitMth5
			{
				get
				{
					return (double)GetField("DEBIT_MTH5");
				}
				set
				{
					SetField("DEBIT_MTH5", value);
				}
			}

			public double DebitMth6
			{
				get
				{
					return (double)GetField("DEBIT_MTH6");
				}
				set
				{
					SetField("DEBIT_MTH6", value);
				}
			}

			public double DebitMth7
			{
				get
				{
					return (double)GetField("DEBIT_MTH7");
				}
				set
				{
					SetField("DEBIT_MTH7", value);
				}
			}

			public double DebitMth8
			{
				get
				{
					return (double)GetField("DEBIT_MTH8");
				}
				set
				{
					SetField("DEBIT_MTH8", value);
				}
			}

			public double DebitMth9
			{
				get
				{
					return (double)GetField("DEBIT_MTH9");
				}
				set
				{
					SetField("DEBIT_MTH9", value);
				}
			}

			/// <summary>
			/// Unboxes to short, so the field must hold a boxed Int16. A boxed int value of 1
			/// throws InvalidCastException.
			/// </summary>
			public short DeletedFlag
			{
				get
				{
					return (short)GetField("DELETED_FLAG");
				}
				set
				{
					SetField("DELETED_FLAG", value);
				}
			}

			/// <summary>
			/// Unboxes to int, so the field must hold a boxed Int32. A boxed short or long throws.
			/// </summary>
			public int ExternalUsage
			{
				get
				{
					return (int)GetField("EXTERNAL_USAGE");
				}
				set
				{
					SetField("EXTERNAL_USAGE", value);
				}
			}

			/// <summary>
			/// FirstSplit, LastSplit and NoOfSplit also unbox to int and need a boxed Int32 field
			/// value.
			/// </summary>
			public int FirstSplit
			{
				get
				{
					return (int)GetField("FIRST_SPLIT");
				}
				set
				{
					SetField("FIRST_SPLIT", value);
				}
			}

			public int LastSplit
			{
				get
				{
					return (int)GetField("LAST_SPLIT");
				}
				set
				{
					SetField("LAST_SPLIT", value);
				}
			}

			/// <summary>
			/// Name is the fifth property written as an attribute of the root element, with Id,
			/// ControlAccountType, AccountRef and AccountType.
			/// </summary>
			[System.Xml.Serialization.XmlAttributeAttribute()]
			public string Name
			{
				get
				{
					return (string)GetField("NAME");
				}
				set
				{
					SetField("NAME", value);
				}
			}

			public int NoOfSplit
			{
				get
				{
					return (int)GetField("NO_OF_SPLIT");
				}
				set
				{
					SetField("NO_OF_SPLIT", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetPriorYr2Mth(int index)
			{
				// This pattern has a year digit before Mth: index 4 gives PriorYr2Mth4, which maps
				// to PRIOR_YR2_MTH4.
				return GetProperty(this, "PriorYr2Mth" + index);
			}

			/// <summary>
			/// Counterpart of GetPriorYr2Mth. Only indexes 1 to 12 reach a declared PriorYr2Mth
			/// property.
			/// </summary>
			public void SetPriorYr2Mth(int index, double value)
			{
				SetProperty(this, "PriorYr2Mth" + index, value);
			} // setprioryr2mth
			public double PriorYr2Mth1
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH1");
				}
				set
				{
					SetField("PRIOR_YR2_MTH1", value);
				}
			}

			public double PriorYr2Mth10
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH10");
				}
				set
				{
					SetField("PRIOR_YR2_MTH10", value);
				}
			}

			public double PriorYr2Mth11
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH11");
				}
				set
				{
					SetField("PRIOR_YR2_MTH11", value);
				}
			}

			public double PriorYr2Mth12
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH12");
				}
				set
				{
					SetField("PRIOR_YR2_MTH12", value);
				}
			}

			public double PriorYr2Mth2
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH2");
				}
				set
				{
					SetField("PRIOR_YR2_MTH2", value);
				}
			}

			public double PriorYr2Mth3
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH3");
				}
				set
				{
					SetField("PRIOR_YR2_MTH3", value);
				}
			}

			public double PriorYr2Mth4
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH4");
				}
				set
				{
					SetField("PRIOR_YR2_MTH4", value);
				}
			}

			public double PriorYr2Mth5
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH5");
				}
				set
				{
					SetField("PRIOR_YR2_MTH5", value);
				}
			}

			public double PriorYr2Mth6
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH6");
				}
				set
				{
					SetField("PRIOR_YR2_MTH6", value);
				}
			}

			public double PriorYr2Mth7
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH7");
				}
				set
				{
					SetField("PRIOR_YR2_MTH7", value);
				}
			}

			public double PriorYr2Mth8
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH8");
				}
				set
				{
					SetField("PRIOR_YR2_MTH8", value);
				}
			}

			public double PriorYr2Mth9
			{
				get
				{
					return (double)GetField("PRIOR_YR2_MTH9");
				}
				set
				{
					SetField("PRIOR_YR2_MTH9", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetPriorYr3Mth(int index)
			{
				// Index 9 gives PriorYr3Mth9, which maps to PRIOR_YR3_MTH9.
				return GetProperty(this, "PriorYr3Mth" + index);
			}

			public void SetPriorYr3Mth(int index, double value)
			{
				SetProperty(this, "PriorYr3Mth" + index, value);
			} // setprioryr3mth
			public double PriorYr3Mth1
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH1");
				}
				set
				{
					SetField("PRIOR_YR3_MTH1", value);
				}
			}

			public double PriorYr3Mth10
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH10");
				}
				set
				{
					SetField("PRIOR_YR3_MTH10", value);
				}
			}

			public double PriorYr3Mth11
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH11");
				}
				set
				{
					SetField("PRIOR_YR3_MTH11", value);
				}
			}

			public double PriorYr3Mth12
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH12");
				}
				set
				{
					SetField("PRIOR_YR3_MTH12", value);
				}
			}

			public double PriorYr3Mth2
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH2");
				}
				set
				{
					SetField("PRIOR_YR3_MTH2", value);
				}
			}

			public double PriorYr3Mth3
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH3");
				}
				set
				{
					SetField("PRIOR_YR3_MTH3", value);
				}
			}

			public double PriorYr3Mth4
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH4");
				}
				set
				{
					SetField("PRIOR_YR3_MTH4", value);
				}
			}

			public double PriorYr3Mth5
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH5");
				}
				set
				{
					SetField("PRIOR_YR3_MTH5", value);
				}
			}

			public double PriorYr3Mth6
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH6");
				}
				set
				{
					SetField("PRIOR_YR3_MTH6", value);
				}
			}

			public double PriorYr3Mth7
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH7");
				}
				set
				{
					SetField("PRIOR_YR3_MTH7", value);
				}
			}

			public double PriorYr3Mth8
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH8");
				}
				set
				{
					SetField("PRIOR_YR3_MTH8", value);
				}
			}

			public double PriorYr3Mth9
			{
				get
				{
					return (double)GetField("PRIOR_YR3_MTH9");
				}
				set
				{
					SetField("PRIOR_YR3_MTH9", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetPriorYr4Mth(int index)
			{
				// Index 2 gives PriorYr4Mth2, which maps to PRIOR_YR4_MTH2.
				return GetProperty(this, "PriorYr4Mth" + index);
			}

			public void SetPriorYr4Mth(int index, double value)
			{
				SetProperty(this, "PriorYr4Mth" + index, value);
			} // setprioryr4mth
			public double PriorYr4Mth1
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH1");
				}
				set
				{
					SetField("PRIOR_YR4_MTH1", value);
				}
			}

			public double PriorYr4Mth10
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH10");
				}
				set
				{
					SetField("PRIOR_YR4_MTH10", value);
				}
			}

			public double PriorYr4Mth11
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH11");
				}
				set
				{
					SetField("PRIOR_YR4_MTH11", value);
				}
			}

			public double PriorYr4Mth12
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH12");
				}
				set
				{
					SetField("PRIOR_YR4_MTH12", value);
				}
			}

			public double PriorYr4Mth2
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH2");
				}
				set
				{
					SetField("PRIOR_YR4_MTH2", value);
				}
			}

			public double PriorYr4Mth3
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH3");
				}
				set
				{
					SetField("PRIOR_YR4_MTH3", value);
				}
			}

			public double PriorYr4Mth4
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH4");
				}
				set
				{
					SetField("PRIOR_YR4_MTH4", value);
				}
			}

			public double PriorYr4Mth5
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH5");
				}
				set
				{
					SetField("PRIOR_YR4_MTH5", value);
				}
			}

			public double PriorYr4Mth6
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH6");
				}
				set
				{
					SetField("PRIOR_YR4_MTH6", value);
				}
			}

			public double PriorYr4Mth7
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH7");
				}
				set
				{
					SetField("PRIOR_YR4_MTH7", value);
				}
			}

			public double PriorYr4Mth8
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH8");
				}
				set
				{
					SetField("PRIOR_YR4_MTH8", value);
				}
			}

			public double PriorYr4Mth9
			{
				get
				{
					return (double)GetField("PRIOR_YR4_MTH9");
				}
				set
				{
					SetField("PRIOR_YR4_MTH9", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetPriorYr5Mth(int index)
			{
				// Index 11 gives PriorYr5Mth11, which maps to PRIOR_YR5_MTH11.
				return GetProperty(this, "PriorYr5Mth" + index);
			}

			public void SetPriorYr5Mth(int index, double value)
			{
				SetProperty(this, "PriorYr5Mth" + index, value);
			} // setprioryr5mth
			public double PriorYr5Mth1
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH1");
				}
				set
				{
					SetField("PRIOR_YR5_MTH1", value);
				}
			}

			public double PriorYr5Mth10
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH10");
				}
				set
				{
					SetField("PRIOR_YR5_MTH10", value);
				}
			}

			public double PriorYr5Mth11
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH11");
				}
				set
				{
					SetField("PRIOR_YR5_MTH11", value);
				}
			}

			public double PriorYr5Mth12
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH12");
				}
				set
				{
					SetField("PRIOR_YR5_MTH12", value);
				}
			}

			public double PriorYr5Mth2
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH2");
				}
				set
				{
					SetField("PRIOR_YR5_MTH2", value);
				}
			}

			public double PriorYr5Mth3
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH3");
				}
				set
				{
					SetField("PRIOR_YR5_MTH3", value);
				}
			}

			public double PriorYr5Mth4
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH4");
				}
				set
				{
					SetField("PRIOR_YR5_MTH4", value);
				}
			}

			public double PriorYr5Mth5
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH5");
				}
				set
				{
					SetField("PRIOR_YR5_MTH5", value);
				}
			}

			public double PriorYr5Mth6
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH6");
				}
				set
				{
					SetField("PRIOR_YR5_MTH6", value);
				}
			}

			public double PriorYr5Mth7
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH7");
				}
				set
				{
					SetField("PRIOR_YR5_MTH7", value);
				}
			}

			public double PriorYr5Mth8
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH8");
				}
				set
				{
					SetField("PRIOR_YR5_MTH8", value);
				}
			}

			public double PriorYr5Mth9
			{
				get
				{
					return (double)GetField("PRIOR_YR5_MTH9");
				}
				set
				{
					SetField("PRIOR_YR5_MTH9", value);
				}
			}

			// *** EXPLICIT PROPERTIES TO ALLOW SERIALISATION *** //
			public double GetPriorYrMth(int index)
			{
				// Unlike the numbered prior years, this pattern has no year digit. Index 5 gives
				// PriorYrMth5, which maps to PRIOR_YR_MTH5, not to a PRIOR_YR1 field.
				return GetProperty(this, "PriorYrMth" + index);
			}

			public void SetPriorYrMth(int index, double value)
			{
				SetProperty(this, "PriorYrMth" + index, value);
			} // setpriorymth
			/// <summary>
			/// PriorYrMth1 to PriorYrMth12 map to PRIOR_YR_MTH1 to PRIOR_YR_MTH12, with no year
			/// digit in either name.
			/// </summary>
			public double PriorYrMth1
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH1");
				}
				set
				{
					SetField("PRIOR_YR_MTH1", value);
				}
			}

			public double PriorYrMth10
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH10");
				}
				set
				{
					SetField("PRIOR_YR_MTH10", value);
				}
			}

			public double PriorYrMth11
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH11");
				}
				set
				{
					SetField("PRIOR_YR_MTH11", value);
				}
			}

			public double PriorYrMth12
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH12");
				}
				set
				{
					SetField("PRIOR_YR_MTH12", value);
				}
			}

			public double PriorYrMth2
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH2");
				}
				set
				{
					SetField("PRIOR_YR_MTH2", value);
				}
			}

			public double PriorYrMth3
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH3");
				}
				set
				{
					SetField("PRIOR_YR_MTH3", value);
				}
			}

			public double PriorYrMth4
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH4");
				}
				set
				{
					SetField("PRIOR_YR_MTH4", value);
				}
			}

			public double PriorYrMth5
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH5");
				}
				set
				{
					SetField("PRIOR_YR_MTH5", value);
				}
			}

			public double PriorYrMth6
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH6");
				}
				set
				{
					SetField("PRIOR_YR_MTH6", value);
				}
			}

			public double PriorYrMth7
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH7");
				}
				set
				{
					SetField("PRIOR_YR_MTH7", value);
				}
			}

			public double PriorYrMth8
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH8");
				}
				set
				{
					SetField("PRIOR_YR_MTH8", value);
				}
			}

			public double PriorYrMth9
			{
				get
				{
					return (double)GetField("PRIOR_YR_MTH9");
				}
				set
				{
					SetField("PRIOR_YR_MTH9", value);
				}
			}

			/// <summary>
			/// Unboxes to byte, so its range is 0 to 255. A boxed int or sbyte holding the same
			/// value throws InvalidCastException.
			/// </summary>
			public byte QuickRatioFlag
			{
				get
				{
					return (byte)GetField("QUICK_RATIO_FLAG");
				}
				set
				{
					SetField("QUICK_RATIO_FLAG", value);
				}
			}

			/// <summary>
			/// Unboxes to DateTime. A null field value throws NullReferenceException instead of
			/// yielding DateTime.MinValue.
			/// </summary>
			public System.DateTime RecordCreateDate
			{
				get
				{
					return (System.DateTime)GetField("RECORD_CREATE_DATE");
				}
				set
				{
					SetField("RECORD_CREATE_DATE", value);
				}
			}

			/// <summary>
			/// A separate field from DeletedFlag, though both unbox to short and need a boxed
			/// Int16.
			/// </summary>
			public short RecordDeleted
			{
				get
				{
					return (short)GetField("RECORD_DELETED");
				}
				set
				{
					SetField("RECORD_DELETED", value);
				}
			}

			/// <summary>
			/// An XML serialiser calls every public getter when writing. So any single field whose
			/// stored type does not match its property, including this date, makes the whole write
			/// of the record fail.
			/// </summary>
			public System.DateTime RecordModifyDate
			{
				get
				{
					return (System.DateTime)GetField("RECORD_MODIFY_DATE");
				}
				set
				{
					SetField("RECORD_MODIFY_DATE", value);
				}
			}
		#endregion
	}
}
