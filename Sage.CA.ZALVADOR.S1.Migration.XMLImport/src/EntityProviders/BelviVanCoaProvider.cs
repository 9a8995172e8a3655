/*
 * Serves a fixed list of thirteen ledger account types to the mapping code through
 * IEntityProvider. Each entry's Id is its Sage1AccountTypeName number as a string, and that Id is
 * also the index key. ListOfKeys hands out Ids, and GetEntity resolves them back to the same
 * entry. Nothing is loaded or changed at run time, and Dispose only sets a flag.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Sage.CA.ZALVADOR.S1.Migration.XMLImport.EntityProviders
{
  public class BelviVanCoaProvider : IEntityProvider
  {
    /// <summary>
    /// The asset types come first here, although the enum numbers Sales as 1, so ListOfKeys returns
    /// them in this list order, for example Bank with Id "9" second.
    /// </summary>
    private readonly List<S1AccountType> _s1AccountType = new List<S1AccountType>()
    {
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.CurrentAssets).ToString(), Code="CURRENT_ASSETS", Description=LedgerAccountType.CURRENT_ASSETS},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.Bank).ToString(), Code="BANK", Description = LedgerAccountType.BANK},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.FixedAssets).ToString(), Code="FIXED_ASSETS", Description =LedgerAccountType.FIXED_ASSETS},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.FutureAssets).ToString(), Code="FUTURE_ASSETS", Description = LedgerAccountType.FUTURE_ASSETS},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.CurrentLiability).ToString(), Code="CURRENT_LIABILITY", Description = LedgerAccountType.CURRENT_LIABILITY},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.FutureLiability).ToString(), Code="FUTURE_LIABILITY", Description = LedgerAccountType.FUTURE_LIABILITY},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.LineOfCredit).ToString(), Code="LINE_OF_CREDIT", Description = LedgerAccountType.LINE_OF_CREDIT},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.Equity).ToString(), Code="EQUITY", Description = LedgerAccountType.EQUITY},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.Sales).ToString(), Code="SALES", Description = LedgerAccountType.SALES},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.OtherIncome).ToString(), Code="OTHER_INCOME", Description = LedgerAccountType.OTHER_INCOME},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.Overheads).ToString(), Code="OVERHEADS", Description = LedgerAccountType.OVERHEADS},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.DirectExpense).ToString(), Code="DIRECT_EXPENSES", Description = LedgerAccountType.DIRECT_EXPENSES},
        new S1AccountType(){Id = ((int)Sage1AccountTypeName.Depreciation).ToString(), Code="DEPRECIATION", Description = LedgerAccountType.DEPRECIATION},
    };

    public IDataEntity GetEntity(string id)
    {
      // A null or empty id skips the search and returns a NullDataRecord.
      if (string.IsNullOrEmpty(id) || this._s1AccountType == null)
        return new NullDataRecord();
      // Exact string match on Id: "9" yields the Bank entry, wrapped in a record keyed "9".
      S1AccountType s1AccountType = this._s1AccountType.FirstOrDefault<S1AccountType>(rate => rate.Id == id);
      return new DataRecord(s1AccountType.Id, s1AccountType);
    }

    public IEnumerable<IIndexItem> ListOfKeys()
    {
      if (this._s1AccountType == null)
        return null;
      // Each key is the Id and the display text is the Description, while the tags carry Id and
      // Code, e.g. key "6" with Code "CURRENT_ASSETS".
      return this._s1AccountType.Select<S1AccountType, IndexItem>(acct => new IndexItem(acct.Id, acct.Description, CreateTags(acct)));
    }

    private Dictionary<string, string> CreateTags(S1AccountType acct)
    {
      return new Dictionary<string, string>()
      {
        ["Id"] = acct.Id,
        ["Code"] = acct.Code
      };
    }

    string IEntityProvider.EntityName
    {
      get
      {
        return "#MappingGrid_LedgerAccounts#";
      }
    }

    int IEntityProvider.Count
    {
      get
      {
        // Counts with LINQ. The list is private, readonly and never changed here, so this is
        // always 13.
        return this._s1AccountType == null ? 0 : this._s1AccountType.Count();
      }
    }

    public class S1AccountType
    {
      public string Id { get; set; }

      public string Code { get; set; }

      public string Description { get; set; }
    }

    /// <summary>
    /// Numbers run from Sales = 1 to LineOfCredit = 13, and every Id is built from them, so
    /// reordering members or changing the start value changes every key ListOfKeys returns.
    /// </summary>
    public enum Sage1AccountTypeName
    {
      Sales = 1,
      OtherIncome,
      DirectExpense,
      Overheads,
      Depreciation,
      CurrentAssets,
      FixedAssets,
      FutureAssets,
      Bank,
      CurrentLiability,
      FutureLiability,
      Equity,
      LineOfCredit,
    }

    #region IDisposable Support
    private bool disposedValue = false; // To detect redundant calls

    /// <summary>
    /// No resources are held, so disposing only marks the instance, and a second call finds the
    /// flag set and does nothing.
    /// </summary>
    protected virtual void Dispose(bool disposing)
    {
      if (!disposedValue)
      {
        disposedValue = true;
      }
    }

    public void Dispose()
    {
      Dispose(true);
    }
    #endregion
  }
}
