/*
 * Turns an account number or a group name into a class description. A numeric lookup finds the
 * account range that contains the number in the scanner's records. It then picks one of five
 * category objects by that range's class, and the category turns the caller's class code into a
 * description. GetS50AccountGroup does the same range lookup but returns the group constant, which
 * the string overload accepts. The category objects are built once per helper and shared by every
 * lookup. The ranges are fetched again on each call.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Data;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Maps account numbers or group names to class descriptions, using ranges scanned from the
    /// company data.
    /// </summary>
    public class AccountCategoryMappingHelper
    {
        /// <summary>
        /// One category object per group, created in the constructor and reused, so the numeric and
        /// group-name overloads use the same instance for the same group.
        /// </summary>
        private AccountCategoryAsset _assetCategory;
        private AccountCategoryEquity _equityCategory;
        private AccountCategoryExpense _expenseCategory;
        private AccountCategoryRevenue _revenueCategory;
        private AccountCategoryLiability _liabilityCategory;


        public AccountCategoryMappingHelper()
        {
            this._assetCategory = new AccountCategoryAsset();
            this._equityCategory = new AccountCategoryEquity();
            this._expenseCategory = new AccountCategoryExpense();
            this._revenueCategory = new AccountCategoryRevenue();
            this._liabilityCategory = new AccountCategoryLiability();

        }

        /// <summary>
        /// Uses the first range that contains the number, bounds included. A number in no range
        /// logs a mapping error and returns null.
        /// </summary>
        public string GetS50AccountClass(double accountNumber, int accountClass)
        {
            // Ranges are tried in the order the scanner returns them, so overlapping ranges
            // resolve to the earlier one; for example, 1500 against ranges 1000–1999 and 1500–1599
            // uses 1000–1999.
            var accountRange = Sage50AccountRange.Where(a => a.StartAccount <= accountNumber && a.EndAccount >= accountNumber).FirstOrDefault();
            if (accountRange == null)
            {
                Status.Error( StatusArea.Mapping, ResourceUtil.GetString("ErrorReport_InvalidAccountRange"));
                return null;
            }

            // Range classes 1 to 5 stand for asset, liability, equity, revenue and expense; any
            // other class returns null without logging an error.
            switch (accountRange.AccountClass)
            {
                // The range only chooses the category; the accountClass argument, not the range,
                // is what the category turns into the description.
                case (int)S50AccountRange.S50AccountClass.Asset: return this._assetCategory.GetAccountClassDesc(accountClass);
                case (int)S50AccountRange.S50AccountClass.Liability: return this._liabilityCategory.GetAccountClassDesc(accountClass);
                case (int)S50AccountRange.S50AccountClass.Equity: return this._equityCategory.GetAccountClassDesc(accountClass);
                case (int)S50AccountRange.S50AccountClass.Revenue: return this._revenueCategory.GetAccountClassDesc(accountClass);
                case (int)S50AccountRange.S50AccountClass.Expense: return this._expenseCategory.GetAccountClassDesc(accountClass);
                default: return null;
            }
        }
        /// <summary>
        /// Group names must match the Sage50AccountGroup constants exactly, case included; anything
        /// else returns null.
        /// </summary>
        public string GetS50AccountClass(string accountGroup, int accountClass)
        {
            // A C# string switch compares by exact value, so "asset" or "Asset " falls to the
            // default and returns null, with no error logged.
            switch (accountGroup)
            {
                case Sage50AccountGroup.ASSET: return this._assetCategory.GetAccountClassDesc(accountClass);
                case Sage50AccountGroup.LIABILITY: return this._liabilityCategory.GetAccountClassDesc(accountClass);
                case Sage50AccountGroup.EQUITY: return this._equityCategory.GetAccountClassDesc(accountClass);
                case Sage50AccountGroup.REVENUE: return this._revenueCategory.GetAccountClassDesc(accountClass);
                case Sage50AccountGroup.EXPENSE: return this._expenseCategory.GetAccountClassDesc(accountClass);
                default: return null;
            }
        }
        /// <summary>
        /// Same range lookup as the numeric GetS50AccountClass, so the same first-match rule and
        /// the same error on a missing range apply.
        /// </summary>
        public string GetS50AccountGroup(long accountNumber)
        {
            var accountRange = Sage50AccountRange
               .Where(a => a.StartAccount <= accountNumber && a.EndAccount >= accountNumber).FirstOrDefault();

            if (accountRange == null)
            {
                Status.Error(StatusArea.Mapping, ResourceUtil.GetString("ErrorReport_InvalidAccountRange"));
                return null;
            }

            // A range whose class is outside the five known values returns null here without
            // logging, unlike the no-range case above.
            switch (accountRange.AccountClass)
            {
                case (int)S50AccountRange.S50AccountClass.Asset: return Sage50AccountGroup.ASSET;
                case (int)S50AccountRange.S50AccountClass.Liability: return Sage50AccountGroup.LIABILITY;
                case (int)S50AccountRange.S50AccountClass.Equity: return Sage50AccountGroup.EQUITY;
                case (int)S50AccountRange.S50AccountClass.Revenue: return Sage50AccountGroup.REVENUE;
                case (int)S50AccountRange.S50AccountClass.Expense: return Sage50AccountGroup.EXPENSE;
                default: return null;
            }
        }

        /// <summary>
        /// These values are the strings that GetS50AccountGroup returns and the string overload of
        /// GetS50AccountClass switches on, so changing one changes both sides.
        /// </summary>
        public class Sage50AccountGroup
        {
            public const string ASSET = "ASSET";
            public const string LIABILITY = "LIABILITY";
            public const string EQUITY = "EQUITY";
            public const string REVENUE = "REVENUE";
            public const string EXPENSE = "EXPENSE";
        }

        /// <summary>
        /// Each read runs a new scan, so every lookup above scans the ranges again.
        /// </summary>
        private IEnumerable<S50AccountRange> Sage50AccountRange
        {
            get
            {
                IEnumerable<S50AccountRange> entities = null;
                // The scanner fills entities through the ref argument; the local starts as null
                // and holds whatever the scan assigns.
                RecordsScanner.Instance.ScanAccountRange(ref entities);
                return entities;
            }
        }

    }

}
