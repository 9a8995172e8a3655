/*
 * Turns a numeric account class code into a name, with one subclass for each account category:
 * asset, liability, equity, revenue and expense. Each subclass declares its own AccountClass enum
 * and returns Enum.GetName for the code, so the result is the exact member name with underscores,
 * or null when no member has that value. The base class returns null for every code. Codes start
 * at 0 and, in most categories, a second run starts at 20, and the same code means different
 * classes in different categories.
 */
using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Used through GetAccountClassDesc; it has no abstract members, and its own version returns
    /// null for any code.
    /// </summary>
    public abstract class  AccountCategory    
    {
        public AccountCategory() { }

        public virtual string GetAccountClassDesc(int s50AccountClass)
        {
            return null;
        }
    }

    public class AccountCategoryAsset : AccountCategory
    {
        /// <summary>
        /// Member names are returned verbatim as descriptions, so renaming a member changes the
        /// text callers get; 22 gives Allowance_for_Bad_Debts and 10 gives null.
        /// </summary>
        public enum AccountClass
        {
            Asset = 0,
            Cash = 1,
            Bank = 2,
            Credit_Card_Receivable = 3,
            Accounts_Receivable = 4,
            Other_Receivables = 5,
            Inventory = 6,
            Current_Asset = 7,
            Capital_Asset = 8,
            Other_Asset = 9,
            Cash_Equivalents = 20,
            Marketable_Securities = 21,
            Allowance_for_Bad_Debts = 22,
            Other_Current_Asset = 23,
            Long_Term_Receivables = 24,
            Other_Long_Term_Investments = 25,
            Accum_Amort_Depreciation = 26,
            Other_NonCurrent_Asset = 27,
        }

        public override string GetAccountClassDesc(int s50AccountClass)
        {
           // Enum.GetName matches the int against the enum's underlying values; an undefined value
           // gives null rather than an exception.
           return Enum.GetName(typeof(AccountClass), s50AccountClass);
        }
    }

    public class AccountCategoryLiability : AccountCategory
    {
        /// <summary>
        /// The category object chosen decides which enum a code is read against: 3 gives
        /// Credit_Card_Payable here but Credit_Card_Receivable for assets.
        /// </summary>
        public enum AccountClass
        {
            Liability = 0,
            Cash = 1,
            Bank = 2,
            Credit_Card_Payable = 3,
            Accounts_Payable = 4,
            Other_Payable = 5,
            Debt = 6,
            Current_Liability = 7,
            Long_Term_Liability = 8,
            Other_Liabilit = 9,
            Sales_Tax_Payable = 20,
            Payroll_Tax_Payable = 21,
            Employee_Deductions_Payable = 22,
            Income_Tax_Payable = 23,
            Short_Term_Debt = 24,
            Other_Current_Liability = 25,
            Long_Term_Debt = 26,
            Deferred_Revenue = 27,
            Other_NonCurrent_Liability = 28,
            Deferred_Income_Taxes = 29,
        }
        public override string GetAccountClassDesc(int s50AccountClass)
        {
            return Enum.GetName(typeof(AccountClass), s50AccountClass);
        }
    }

    public class AccountCategoryEquity : AccountCategory
    {
        /// <summary>
        /// Has no codes from 20 up, so any such code returns null for equity.
        /// </summary>
        public enum AccountClass
        {
            Equity = 0,
            Cash = 1,
            Bank = 2,
            Credit_Card_Payable = 3,
            Owner_Partner_Contributions = 4,
            Owner_Partner_Withdrawals = 5,
            Share_Capital = 6,
            Retained_Earnings = 7,
            Current_Earnings = 8
        };

        public override string GetAccountClassDesc(int s50AccountClass)
        {
            return Enum.GetName(typeof(AccountClass), s50AccountClass);
        }
    }

    public class AccountCategoryRevenue : AccountCategory
    {
        /// <summary>
        /// Only 0, 1 and 20 to 24 have names; 2 through 19 return null for revenue.
        /// </summary>
        public enum AccountClass
        {
            Revenue = 0,
            Other_Revenue = 1,
            Operating_Revenue = 20,
            Non_Operating_Revenue = 21,
            Farming_Revenue = 22,
            Gain = 23,
            Extraordinary_Gain = 24
        };

        public override string GetAccountClassDesc(int s50AccountClass)
        {
            return Enum.GetName(typeof(AccountClass), s50AccountClass);
        }
    }

    public class AccountCategoryExpense : AccountCategory
    {
        /// <summary>
        /// For example 24 gives Interest_Expense, while 4 to 19 return null.
        /// </summary>
        public enum AccountClass
        {
            Expense = 0,
            Cost_of_Goods_Sold = 1,
            Payroll_Expense = 2,
            General_Admin_Expense = 3,
            Operating_Expense = 20,
            Amort_Depreciation_Expense = 21,
            Bad_Debt_Expense = 22,
            Employee_Benefits = 23,
            Interest_Expense = 24,
            Income_Tax_Expense = 25,
            Non_Operating_Expense = 26,
            Loss = 27,
            Extraordinaty_loss = 28
        }

        public override string GetAccountClassDesc(int s50AccountClass)
        {
            return Enum.GetName(typeof(AccountClass), s50AccountClass);
        }
    }

}
