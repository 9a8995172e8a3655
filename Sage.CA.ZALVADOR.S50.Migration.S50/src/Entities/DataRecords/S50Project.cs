using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords
{
    /// <summary>
    /// Represent a project object.
    /// </summary>
    public class S50Project : IRecord
    {
        /// <summary>
        /// Gets or sets the Id of the project
        /// </summary>
        [Field("lPrjId")]
        public int Id { get; set; }
        
        /// <summary>
        /// Gets or sets the name of the project
        /// </summary>
        [Field("sName")]
        public string Name { get; set; }
        
        /// <summary>
        /// Gets or sets the alternate name of the project
        /// </summary>
        [Field("sNameF")]
        public string NameAlt { get; set; }
        
        /// <summary>
        /// Gets or sets the start date of the project
        /// </summary>
        [Field("dtStart")]
        public DateTime StartDate { get; set; }
        
        /// <summary>
        /// Gets or sets the starting revenue balance
        /// </summary>
        [Field("dStrRevBal")]
        public double StartingRevenueBalance { get; set; }
        
        /// <summary>
        /// Gets or sets the starting expense balance
        /// </summary>
        [Field("dStrExpBal")]
        public double StartingExpenseBalance { get; set; }

        /// <summary>
        /// Gets or sets the starting revenue balance (last year)
        /// </summary>
        [Field("dSRevBalLY")]
        public double StartingRevenueBalanceLY { get; set; }

        /// <summary>
        /// Gets or sets the starting expense balance (last year)
        /// </summary>
        [Field("dSExpBalLY")]
        public double StartingExpenseBalanceLY { get; set; }

        /// <summary>
        /// Gets or sets the starting revenue balance (next year)
        /// </summary>
        [Field("dSRevBalNY")]
        public double StartingRevenueBalanceNY { get; set; }

        /// <summary>
        /// Gets or sets the starting expense balance (next year)
        /// </summary>
        [Field("dSExpBalNY")]
        public double StartingExpenseBalanceNY { get; set; }

        /// <summary>
        /// Gets or sets the budgeted revenue
        /// </summary>
        [Field("dRevBudget")]
        public double BudgetedRevenue { get; set; }

        /// <summary>
        /// Gets or sets the budgeted expense
        /// </summary>
        [Field("dExpBudget")]
        public double BudgetedExpense { get; set; }

        /// <summary>
        /// Gets or sets the budget project
        /// </summary>
        [Field("bBudget")]
        public bool BudgetProject { get; set; }

        /// <summary>
        /// Gets or sets the project is inactive
        /// </summary>
        [Field("bInactive")]
        public bool Inactive { get; set; }

        /// <summary>
        /// Gets or sets the status of the project
        /// </summary>
        [Field("nStatus")]
        public int Status { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a project
        /// </summary>
        /// <returns>Query object with can be used to retrieve project.</returns>
        public Query GetDefaultQuery()
        {
            // This query has no fiscal date filter, so every project is read, including inactive
            // ones.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PROJECT") };
        }
    }

    /// <summary>
    /// Retrieve total revenue and expense of a project
    /// </summary>
    public class S50ProjectValue : IRecord
    {
        /// <summary>
        /// Gets or sets the project id
        /// </summary>
        [Field("lPrjId")]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the revenue
        /// </summary>
        [Field("Revenue")]
        public double Revenue { get; set; }

        /// <summary>
        /// Gets or sets the expense
        /// </summary>
        [Field("Expense")]
        public double Expense { get; set; }

        /// <summary>
        /// Gets the default query to retrieve a project value
        /// </summary>
        /// <returns>Query object with can be used to retrieve project value.</returns>
        public Query GetDefaultQuery()
        {
            // Two fiscal date filters are passed in order, so the query string must have two
            // matching places for the date range; adding or removing one breaks that match.
            return new Query 
            { 
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PROJECT_VALUES"),
                Filter = new System.Collections.Generic.List<QueryFilter>
                    {
                        Utility.GetFiscalDateFilter(),
                        Utility.GetFiscalDateFilter()
                    }
            };
        }
    }

    /// <summary>
    /// Retrieves the budgeted revenue and expense of a project
    /// </summary>
    public class S50ProjectBudgetedValue : IRecord
    {
        /// <summary>
        /// Gets or sets the project id
        /// </summary>
        [Field("lPrjId")]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the budgeted revenue
        /// </summary>
        [Field("BudgetedRevenue")]
        public double Revenue { get; set; }
        
        /// <summary>
        /// Gets or sets the budgeted expense
        /// </summary>
        [Field("BudgetedExpense")]
        public double Expense { get; set; }

        /// <summary>
        /// Gets the default query to retrieve the budgeted values of a project
        /// </summary>
        /// <returns>Returns the default budgeted project project query</returns>
        public Query GetDefaultQuery()
        {
            // The budgeted values have no fiscal date filter, unlike the revenue and expense
            // totals in S50ProjectValue.
            return new Query { SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_PROJECT__BUDGETED_VALUES") };
        }
    }
}
