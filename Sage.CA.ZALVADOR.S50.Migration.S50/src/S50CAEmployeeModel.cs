namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows.Forms;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
    using Sage.UK.ZALVADOR.Migration.Wizard;
    using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

    /// <summary>
    /// Defines the <see cref="S50CAEmployeeModel" />:
    /// The S50CA implementation of the <see cref="MappingModel" /> for employees.
    /// This is where the employee data is managed between the various stages. It's used
    /// in exactly the same way a mapping would be
    /// </summary>
    public class S50CAEmployeeModel : MappingModel
    {
        /// <summary>
        /// The m_employee list
        /// </summary>
        private IEnumerable<S50Employee> m_employeeList;

        /// <summary>
        /// Gets or sets the EmployeeList.
        /// </summary>
        public IEnumerable<S50Employee> EmployeeList
        {
            get
            {
                // The list loads on first read and is not reloaded. Setting it to null makes the
                // next read scan again.
                if (this.m_employeeList == null)
                {
                    RecordsScanner.Instance.GetEntities(ref this.m_employeeList);
                }

                return m_employeeList;
            }

            set { this.m_employeeList = value; }
        }

        /// <summary>
        /// The m_company path.
        /// </summary>
        private string m_companyPath = string.Empty;

        /// <summary>
        /// Gets or sets the CompanyPath.
        /// </summary>
        public string CompanyPath
        {
            get { return this.m_companyPath; }
            set { this.m_companyPath = value; }
        }

        /// <summary>
        /// Create a tree view of any chosen mappings for the upper right tree view prior to
        /// generating the DOM. Used on the confirmation page
        /// </summary>
        /// <returns>
        /// The tree for the confirmation summary page
        /// </returns>
        public override TreeNode ContentToConfirm()
        {
            // Only employees with Selected set are listed.
            var selectedEmployees = this.EmployeeList.Where(x => x.Selected).ToList();

            TreeNode topNode = new TreeNode(ResourceUtil.GetString("EmployeeSelectSummary"));

            int employeeCount = 0;
            foreach (S50Employee employee in selectedEmployees)
            {
                topNode.Nodes.Add(new TreeNode(employee.EmployeeName));
                employeeCount++;
            }

            // The count is put before the summary text, so for example 3 employees give "3 "
            // followed by the resource text.
            topNode.Text = employeeCount.ToString() + " " + topNode.Text;
            
            return topNode;
        }
    }
}
