/*
 * Exports only the employees the user has ticked on the employee page, not every employee in the
 * data source. The page model is read through the page content handler passed to the constructor,
 * filtered on Selected, and handed to the base class's MapEntitiesToXml, whose count is returned.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml;

    using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
    using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
    using Sage.UK.ZALVADOR.S50.Migration.Common;
    using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

    internal class ExportEmployees : S50ExporterBase
    {
        /// <summary>
        /// Gives access to the page models, which hold the user's selections.
        /// </summary>
        private readonly IPageContentHandler _pageContent;

        public ExportEmployees(IExportWriter writer, XmlDocument docMapping, IPageContentHandler pageContent) : base(writer, docMapping)
        {
            this._pageContent = pageContent;
        }

        public override StatusArea StatusArea
        {
            get
            {
                return StatusArea.CreateEmployees;
            }
        }

        public override string SectionName
        {
            get
            {
                return "Employees";
            }
        }

        protected override int ExportEntities()
        {
            IEnumerable<S50Employee> employees = null;
            // The `as` cast yields the employee page model whose EmployeeList carries the Selected
            // flag used below.
            var empPage = _pageContent.PageContent(S50PageName.PAGE_PELRERA_EMPLOYEE) as S50CAEmployeeModel;
            // ToList runs the filter once, so mapping works over a fixed list rather than
            // re-filtering the page list.
            employees = empPage.EmployeeList.Where(x => x.Selected).ToList();
            return this.MapEntitiesToXml<S50Employee, Employee>(ref employees);
        }
    }
}
