/*
 * Exports projects as the Projects section, with budget figures attached. Projects, actual values
 * and budgeted values are loaded in that order, and the first load that returns no data ends the
 * export with 0. Each project then takes its budgeted revenue and expense from the budget row with
 * the same Id. The mapped projects go to XML, and the count from that mapping is returned.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportProject : S50ExporterBase
    {
        public ExportProject(IExportWriter writer, XmlDocument docMapping) : base(writer, docMapping) { }
        public override string SectionName { get { return "Projects"; } }
        public override StatusArea StatusArea { get { return StatusArea.SageStage; } }

        /// <summary>
        /// Returns the count from MapEntitiesToXml, or 0 when any of the three loads stops the
        /// export early.
        /// </summary>
        protected override int ExportEntities()
        {

            IEnumerable<S50Project> projects = null;
            IEnumerable<S50ProjectValue> s50Values = null;
            IEnumerable<S50ProjectBudgetedValue> s50BudgetedValues = null;

            // If projects, values or budgets give no data, no projects are exported at all.
            if (GetEntities(ref projects) == PreScan.NoData)
            {
                return 0;
            }

            if (GetEntities(ref s50Values) == PreScan.NoData)
            {
                return 0;
            }

            if (GetEntities(ref s50BudgetedValues) == PreScan.NoData)
            {
                return 0;
            }

            // The Count check runs only when s50Values is not null;
            // in practice the branch runs whenever values exist.
            if (s50Values != null && s50Values.Count() > 0)
            {
                // When s50Values holds no rows, this loop is skipped and projects are mapped
                // without budget figures.
                foreach (S50Project project in projects)
                {
                    var foundEntryList = s50Values.Where(x => x.Id == project.Id);

                    if (foundEntryList != null && foundEntryList.Count() > 0)
                    {
                        var foundEntry = foundEntryList.First();
                    }
                    // A project with no matching budget row keeps its BudgetedRevenue and
                    // BudgetedExpense as they were.
                    var projectBudgetedValues = s50BudgetedValues.Where(x => x.Id == project.Id);

                    // Only the first budget row that matches a project's Id is used.
                    if (projectBudgetedValues != null && projectBudgetedValues.Count() > 0)
                    {
                        var foundBudgetedEntry = projectBudgetedValues.First();
                        project.BudgetedRevenue = foundBudgetedEntry.Revenue;
                        project.BudgetedExpense = foundBudgetedEntry.Expense;
                    }
                }
            }

            return MapEntitiesToXml<S50Project, Project>(ref projects);
        }
    }
}
