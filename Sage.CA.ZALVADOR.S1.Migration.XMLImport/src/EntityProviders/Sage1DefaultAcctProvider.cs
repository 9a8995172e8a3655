/*
 * Supplies a fixed catalogue of default ledger account slots to the mapping grid through
 * IEntityProvider. Each entry's Id is the numeric value of its Sage1DefaultAccountName member as a
 * string. Each entry also carries comma-separated English and French keywords and an optional
 * comma-separated list of account type numbers, both passed on unchanged as tags. The list is
 * readonly and is only read by Count, GetEntity and ListOfKeys, so those calls may come in any
 * order. EntityName and Count are reachable only through an IEntityProvider reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders
{
	/// <summary>
	/// Disposal only records that it happened. The list stays readable after Dispose.
	/// </summary>
	public class Sage1DefaultAcctProvider : IEntityProvider, IDisposable
	{
		/// <summary>
		/// Member numbers are the entry Ids: sales_ledger_account_id = 8 gives Id "8". Renumbering
		/// a member changes the keys that callers match against.
		/// </summary>
		public enum Sage1DefaultAccountName
		{
			bank_interest_charges_paid_ledger_account_id = 1,
			bank_interest_received_ledger_account_id = 2,
			customer_receipt_discount_ledger_account_id = 3,
			exchange_rate_gains_ledger_account_id = 4,
			exchange_rate_losses_ledger_account_id = 5,
			other_payment_ledger_account_id = 6,
			other_receipt_ledger_account_id = 7,
			sales_ledger_account_id = 8,
			sales_discount_ledger_account_id = 9,
			purchase_ledger_account_id = 10,
			purchase_discount_ledger_account_id = 11,
			product_purchase_ledger_account_id = 12,
			product_sales_ledger_account_id = 13,
			service_sales_ledger_account_id = 14,
			vendor_payment_discount_ledger_account_id = 15,
			carriage_ledger_account_id = 16,
			account_receivable_account_id = 17,
			account_payable_account_id = 18,
			receivable_deposits_and_prepaid_id = 19,
			payable_prepayment_and_prepaid_id = 20
		}

		/// <summary>
		/// One default account slot. KeyWords and AccountTypeIds are single strings holding
		/// comma-separated values, and nothing here parses them.
		/// </summary>
		public class S1DefaultAccount
		{
			public string Id { get; set; }
			public string Description { get; set; }
			/// <summary>
			/// Comma-separated phrases in English and French. Spacing after commas is kept exactly
			/// as written.
			/// </summary>
			public string KeyWords { get; set; }
			/// <summary>
			/// Comma-separated account type numbers built by string.Format, such as two numbers
			/// joined as "a,b". Left null on entries that set none, and that null reaches the tag
			/// map unchanged.
			/// </summary>
			public string AccountTypeIds { get; set; }
			/// <summary>
			/// True only for the two exchange-rate entries below. For those, CreateTags adds
			/// HiddenItem.
			/// </summary>
			public bool Hidden { get; set; }
		}

		#region IEntityProvider members

		/// <summary>
		/// Explicit interface implementation, so the name is visible only through an
		/// IEntityProvider reference, unlike the public GetEntity and ListOfKeys.
		/// </summary>
		string IEntityProvider.EntityName
		{
			get { return "#MappingGrid_DefaultAccounts#"; }
		}

		/// <summary>
		/// Exact, case-sensitive match on Id. Null, empty or unknown ids give a NullDataRecord,
		/// never null. For example, "8" returns the sales entry, while "sales_ledger_account_id"
		/// finds nothing.
		/// </summary>
		public IDataEntity GetEntity(string id)
		{
			if (string.IsNullOrEmpty(id) || _s1DefaultAccounts == null)
			{
				return new NullDataRecord();
			}

			// Ids are distinct because each enum member appears at most once in the list, so the
			// first match is the only one.
			var item = _s1DefaultAccounts.FirstOrDefault(rate => rate.Id == id);
			if (item == null)
			{
				return new NullDataRecord();
			}
			return new DataRecord(item.Id, item);
		}

		/// <summary>
		/// Also explicit. Returns 16 for the list below, or 0 if the list is null.
		/// </summary>
		int IEntityProvider.Count
		{
			get
			{
				if (_s1DefaultAccounts != null)
				{
					return _s1DefaultAccounts.Count();
				}
				return 0;
			}
		}

		/// <summary>
		/// Returns null instead of an empty sequence when the list is null. The projection is
		/// deferred, so tag maps are rebuilt on each enumeration.
		/// </summary>
		public IEnumerable<IIndexItem> ListOfKeys()
		{
			if (_s1DefaultAccounts == null)
			{
				return null;
			}

			// Items come out in list order, each keyed by Id and labelled with Description.
			return _s1DefaultAccounts.Select(acct => new IndexItem(acct.Id, acct.Description, CreateTags(acct)));
		}

		#endregion

		/// <summary>
		/// Unlike the control account tags, these carry Description and no Value. Keys whose values
		/// are null, such as AccountTypeIds on the discount entries, are still added.
		/// </summary>
		private Dictionary<string, string> CreateTags(S1DefaultAccount acct)
		{
			var tags = new Dictionary<string, string>();
			tags["Id"] = acct.Id;
			tags["KeyWords"] = acct.KeyWords;
			tags["AccountTypeIds"] = acct.AccountTypeIds;
			tags["Description"] = acct.Description;
			// HiddenItem is added only for hidden entries. Visible ones have no such key at all.
			if (acct.Hidden)
			{
				tags["HiddenItem"] = "True";
			}
			return tags;
		}

		/// <summary>
		/// The default account catalogue, in list order. The four discount entries (sales,
		/// purchase, customer receipt and vendor payment discounts) set no AccountTypeIds.
		/// </summary>
		private readonly IList<S1DefaultAccount> _s1DefaultAccounts = new List<S1DefaultAccount>
		{
			new S1DefaultAccount()
			{
				// Sales-style entries list OtherIncome then Sales, and purchase-style entries list
				// Depreciation, DirectExpense, Overheads. The bank interest and exchange gain
				// entries list DirectExpense, Overheads, Sales, and exchange losses list
				// DirectExpense, Overheads. In each string, the order follows the string.Format
				// arguments.
				Id = ((int) Sage1DefaultAccountName.sales_ledger_account_id).ToString(),
				Description = DefaultAccounts.sales_ledger_account_id,
				KeyWords = "Default Sales Revenue,Sales,Revenue,Produits des ventes par défaut, Ventes, Revenus",
				AccountTypeIds = string.Format("{0},{1}",
						BelviVanCoaProvider.Sage1AccountTypeName.OtherIncome.ToShort(),
						BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},

			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.sales_discount_ledger_account_id).ToString(),
				Description = DefaultAccounts.sales_discount_ledger_account_id,
				KeyWords = "Sales Discounts,Remises sur ventes"
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.carriage_ledger_account_id).ToString(),
				Description = DefaultAccounts.carriage_ledger_account_id,
				KeyWords = "Freight Revenue,Produit de transport",
				AccountTypeIds = string.Format("{0},{1}",
									  BelviVanCoaProvider.Sage1AccountTypeName.OtherIncome.ToShort(),
									  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())

			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.purchase_ledger_account_id).ToString(),
				Description = DefaultAccounts.purchase_ledger_account_id,
				KeyWords = "Default Purchase,Expense,Cost,Achats par défaut, Dépenses, Coûts,Achats",
				AccountTypeIds = string.Format("{0},{1},{2}",
								  BelviVanCoaProvider.Sage1AccountTypeName.Depreciation.ToShort(),
								  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
								  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort())
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.purchase_discount_ledger_account_id).ToString(),
				Description = DefaultAccounts.purchase_discount_ledger_account_id,
				KeyWords = "Purchase Discounts,Achats"
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.other_receipt_ledger_account_id).ToString(),
				Description = DefaultAccounts.other_receipt_ledger_account_id,
				KeyWords =  "Other Revenue,Other Income,Miscellaneous Revenue,Autres revenus, autres revenus, Revenus divers",
				AccountTypeIds = string.Format("{0},{1}",
									  BelviVanCoaProvider.Sage1AccountTypeName.OtherIncome.ToShort(),
								  	  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},

			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.other_payment_ledger_account_id).ToString(),
				Description = DefaultAccounts.other_payment_ledger_account_id,
				KeyWords =  "Other Expense,Other Cost,Autres dépenses, autres coûts",
				AccountTypeIds = string.Format("{0},{1},{2}",
									  BelviVanCoaProvider.Sage1AccountTypeName.Depreciation.ToShort(),
									  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
									  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort())
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.customer_receipt_discount_ledger_account_id).ToString(),
				Description = DefaultAccounts.customer_receipt_discount_ledger_account_id,
				KeyWords = "Sales Discounts,Remises sur ventes"
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.vendor_payment_discount_ledger_account_id).ToString(),
				Description = DefaultAccounts.vendor_payment_discount_ledger_account_id,
				KeyWords = "Purchase Discounts,Achats,Remises sur achats"
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.bank_interest_received_ledger_account_id).ToString(),
				Description = DefaultAccounts.bank_interest_received_ledger_account_id,
				KeyWords = "Bank Interest,Intérêts bancaires",
				AccountTypeIds = string.Format("{0},{1},{2}",
									  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
							  		  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort(),
									  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},

			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.bank_interest_charges_paid_ledger_account_id).ToString(),
				Description = DefaultAccounts.bank_interest_charges_paid_ledger_account_id,
				KeyWords = "Bank Charges,Bank Fees,Charges bancaires, frais bancaires ",
				AccountTypeIds = string.Format("{0},{1},{2}",
									  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
							  		  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort(),
									  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.product_sales_ledger_account_id).ToString(),
				Description = DefaultAccounts.product_sales_ledger_account_id,
				KeyWords = "Default Sales Revenue,Sales,Revenue,Produits des ventes par défaut, Ventes, Revenus",
				AccountTypeIds = string.Format("{0},{1}",
									  BelviVanCoaProvider.Sage1AccountTypeName.OtherIncome.ToShort(),
								  	  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.product_purchase_ledger_account_id).ToString(),
				Description = DefaultAccounts.product_purchase_ledger_account_id,
				KeyWords = "Default Purchase,Expense,Cost,Achats,Achats par défaut, Dépenses, Coûts",
				AccountTypeIds = string.Format("{0},{1},{2}",
								  BelviVanCoaProvider.Sage1AccountTypeName.Depreciation.ToShort(),
								  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
							  	  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort())
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.service_sales_ledger_account_id).ToString(),
				Description = DefaultAccounts.service_sales_ledger_account_id,
				KeyWords = "Default Sales Revenue,Sales,Revenue,Produits des ventes par défaut, Ventes, Revenus",
				  AccountTypeIds = string.Format("{0},{1}",
									  BelviVanCoaProvider.Sage1AccountTypeName.OtherIncome.ToShort(),
								  	  BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
			},


			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.exchange_rate_gains_ledger_account_id).ToString(),
				Description = DefaultAccounts.exchange_rate_gains_ledger_account_id,
				KeyWords = "Currency Exchange (Gain)",
				AccountTypeIds = string.Format("{0},{1},{2}",
						BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
						BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort(),
						BelviVanCoaProvider.Sage1AccountTypeName.Sales.ToShort())
				,Hidden= true
			},
			new S1DefaultAccount()
			{
				Id = ((int) Sage1DefaultAccountName.exchange_rate_losses_ledger_account_id).ToString(),
				Description = DefaultAccounts.exchange_rate_losses_ledger_account_id,
				KeyWords = "Currency Exchange (Loss)",
				AccountTypeIds = string.Format("{0},{1}",
													  BelviVanCoaProvider.Sage1AccountTypeName.DirectExpense.ToShort(),
													  BelviVanCoaProvider.Sage1AccountTypeName.Overheads.ToShort())
				,Hidden = true
			}
		};

		#region IDispose Implementation
		/// <summary>
		/// Set on the first Dispose call, so repeated calls change nothing.
		/// </summary>
		private bool disposedValue = false;
		/// <summary>
		/// The disposing argument is not read. The method only sets the flag, once.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			if (!disposedValue)
			{
				disposedValue = true;
			}
		}

		/// <summary>
		/// Public entry point that forwards to Dispose(true).
		/// </summary>
		public void Dispose()
		{
			// Do not change this code. Put clean-up code in Dispose(bool disposing) above.
			Dispose(true);

		}
		#endregion
	}
}
