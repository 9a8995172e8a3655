/*
 * Supplies a fixed catalogue of control accounts to the mapping grid through the IEntityProvider
 * members. The catalogue is one in-memory list built when the provider is created. Each entry's Id
 * is the numeric value of its Sage1ControlAccountName member written as a string, so the enum and
 * the list must stay in step. Count, GetEntity and ListOfKeys only read that list and never change
 * it, so they may be called in any order. ListOfKeys turns each entry into an index item whose
 * tags CreateTags builds.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders
{
	/// <summary>
	/// Holds no external resources. The IDisposable support only records that Dispose ran, and
	/// Count, GetEntity and ListOfKeys keep working after it.
	/// </summary>
	public class Sage1ControlAcctProvider : IEntityProvider, IDisposable
	{
		/// <summary>
		/// These numbers become the entry Ids: TradeDebtors = 19 gives Id "19". Renumbering a
		/// member changes the key that GetEntity matches and that ListOfKeys emits.
		/// </summary>
		public enum Sage1ControlAccountName
		{
			BankChargesAndInterest = 1,
			DrawingEquity = 2,
			OpeningBalances = 3,
			OwnInvest = 4,
			ProfitAndLoss = 5,
			PSTCommission = 6,
			SuspenseCorrections = 7,
			TaxLiability = 8,
			TaxLiabilityGST_HST = 9,
			TaxLiabilityQST = 10,
			TaxOnPurchasesGST = 11,
			TaxOnPurchasesQST = 12,
			TaxOnSalesBC = 13,
			TaxOnSalesGST = 14,
			TaxOnSalesMB = 15,
			TaxOnSalesQST = 16,
			TaxOnSalesSK = 17,
			TradeCreditors = 18,
			TradeDebtors = 19,
			ReceivableDepositsAndPrepaid = 20,
			PayablePrepaymentAndPrepaid = 21
		}

		/// <summary>
		/// One control account row. Id is the lookup key, Value a fixed upper-case code,
		/// Description the shown text and AccountTypeId the number of the account type it belongs
		/// to.
		/// </summary>
		public class S1ControlAccount
		{
			public string Id { get; set; }

			public string Value { get; set; }

			public string Description { get; set; }

			public int AccountTypeId { get; set; }

			/// <summary>
			/// When true, CreateTags adds a HiddenItem tag. When false the tag is left out entirely
			/// rather than set to "False".
			/// </summary>
			public bool Hidden { get; set; }
		}

		/// <summary>
		/// Constant marker string, returned whatever the list holds.
		/// </summary>
		public string EntityName
		{
			get { return "#MappingGrid_ControlAccounts#"; }
		}

		/// <summary>
		/// Number of entries in the list, or 0 if the list is null. With the list as built below
		/// this is 19.
		/// </summary>
		public int Count
		{
			get
			{
				if (_s1ControlAccounts != null)
				{
					return _s1ControlAccounts.Count();
				}
				return 0;
			}
		}

		/// <summary>
		/// Looks up an entry by exact, case-sensitive string match on Id. Null or empty ids, and
		/// ids with no match, give a NullDataRecord rather than null, so callers need no null
		/// check. For example, "TradeDebtors" does not match where "19" does.
		/// </summary>
		public IDataEntity GetEntity(string id)
		{
			if (string.IsNullOrEmpty(id) || _s1ControlAccounts == null)
			{
				return new NullDataRecord();
			}
			// Ids are unique because each enum member is used at most once in the list, so
			// FirstOrDefault finds at most one entry.
			var item = _s1ControlAccounts.FirstOrDefault(acct => acct.Id == id);
			if (item == null)
			{
				return new NullDataRecord();
			}
			return new DataRecord(item.Id, item);
		}

		/// <summary>
		/// Returns null, not an empty sequence, when the list is null, so callers must test for
		/// null before enumerating.
		/// </summary>
		public IEnumerable<IIndexItem> ListOfKeys()
		{
			if (_s1ControlAccounts == null)
			{
				return null;
			}

			// Select is deferred. Index items and their tag dictionaries are built anew each time
			// the result is enumerated, in list order, starting with trade debtors.
			return _s1ControlAccounts.Select(acct => new IndexItem(acct.Id, acct.Description, CreateTags(acct)));
		}

		/// <summary>
		/// Builds the tag map for one entry. For trade debtors this gives Id "19", Value
		/// "TRADE_DEBTORS", AccountTypeId as the decimal text of the stored type number, and
		/// HiddenItem "True".
		/// </summary>
		private Dictionary<string, string> CreateTags(S1ControlAccount acct)
		{
			var tags = new Dictionary<string, string>();
			tags["Id"] = acct.Id;
			tags["Value"] = acct.Value;
			tags["AccountTypeId"] = acct.AccountTypeId.ToString();
			if (acct.Hidden)
			{
				tags["HiddenItem"] = "True";
			}
			return tags;
		}

		#region IDisposable Support

		/// <summary>
		/// Set by the first Dispose call, so later calls change nothing.
		/// </summary>
		private bool disposedValue = false;

		/// <summary>
		/// The control account catalogue, in display order. Entries marked Hidden still count in
		/// Count and can still be found by GetEntity; only their tags differ.
		/// </summary>
		private IList<S1ControlAccount> _s1ControlAccounts = new List<S1ControlAccount>
		{
			new S1ControlAccount()
			{
				// Each Id is the enum value as text, and each AccountTypeId is the ToShort result
				// of an account type. Adding an entry therefore needs an enum member whose number
				// no other entry uses.
				Id = ((int) Sage1ControlAccountName.TradeDebtors).ToString(),
				Value = "TRADE_DEBTORS",
				Description = ControlAccounts.TRADE_DEBTORS,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentAssets.ToShort(),
				Hidden = true,

			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.TradeCreditors).ToString(),
				Value = "TRADE_CREDITORS",
				Description = ControlAccounts.TRADE_CREDITORS,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort(),
				Hidden = true,
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.TaxLiability).ToString(),
				Value = "TAX_LIABILITY",
				Description = ControlAccounts.TAX_LIABILITY,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnSalesGST).ToString(),
				Value = "TAX_ON_SALES_GST",
				Description = ControlAccounts.TAX_ON_SALES_GST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnPurchasesGST).ToString(),
				Value = "TAX_ON_PURCHASES_GST",
				Description = ControlAccounts.TAX_ON_PURCHASES_GST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.TaxLiabilityGST_HST).ToString(),
				Value = "TAX_LIABILITY_GST_HST",
				Description = ControlAccounts.TAX_LIABILITY_GST_HST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort(),
				Hidden = true
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnSalesBC).ToString(),
				Value = "TAX_ON_SALES_BC",
				Description = ControlAccounts.TAX_ON_SALES_BC,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnSalesSK).ToString(),
				Value = "TAX_ON_SALES_SK",
				Description = ControlAccounts.TAX_ON_SALES_SK,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnSalesMB).ToString(),
				Value = "TAX_ON_SALES_MB",
				Description = ControlAccounts.TAX_ON_SALES_MB,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnSalesQST).ToString(),
				Value = "TAX_ON_SALES_QST",
				Description = ControlAccounts.TAX_ON_SALES_QST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxOnPurchasesQST).ToString(),
				Value = "TAX_ON_PURCHASES_QST",
				Description = ControlAccounts.TAX_ON_PURCHASES_QST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int)Sage1ControlAccountName.TaxLiabilityQST).ToString(),
				Value = "TAX_LIABILITY_QST",
				Description = ControlAccounts.TAX_LIABILITY_QST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.CurrentLiability.ToShort(),
				Hidden = true
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.OwnInvest).ToString(),
				Value = "OWN_INVEST",
				Description = ControlAccounts.OWN_INVEST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Equity.ToShort() //EquityAccount
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.DrawingEquity).ToString(),
				Value = "DRAWINGS_EQUITY",
				Description = ControlAccounts.DRAWINGS_EQUITY,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Equity.ToShort() //EquityAccount
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.ProfitAndLoss).ToString(),
				Value = "PROFIT_AND_LOSS",
				Description = ControlAccounts.PROFIT_AND_LOSS,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Equity.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.PSTCommission).ToString(),
				Value = "PST_COMMISSION",
				Description = ControlAccounts.PST_COMMISSION,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.BankChargesAndInterest).ToString(),
				Value = "BANK_CHARGES_AND_INTEREST",
				Description = ControlAccounts.BANK_CHARGES_AND_INTEREST,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort()
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.OpeningBalances).ToString(),
				Value = "OPENING_BALANCES",
				Description = ControlAccounts.OPENING_BALANCES,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort(),
				Hidden= true
			},
			new S1ControlAccount()
			{
				Id = ((int) Sage1ControlAccountName.SuspenseCorrections).ToString(),
				Value = "SUSPENSE_CORRECTIONS",
				Description = ControlAccounts.SUSPENSE_CORRECTIONS,
				AccountTypeId = BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort(),
				Hidden = true
			}
		};


		/// <summary>
		/// Sets disposedValue only the first time. The disposing argument is not read.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			if (!disposedValue)
			{
				disposedValue = true;
			}
		}

		/// <summary>
		/// Forwards to Dispose(true). The flag makes any repeat call do nothing.
		/// </summary>
		public void Dispose()
		{
			// Do not change this code. Put clean-up code in Dispose(bool disposing) above.
			Dispose(true);

		}
		#endregion
	}
}
