/*
 * Exports customer and vendor contact records to XML, and can leave out inactive records of each
 * kind. ExportEntities first reads the migration-options answers from the options page's mapping
 * model and sets one flag for customers and one for vendors. It then loads each record set through
 * RecordsScanner, filters the set when its flag is set, and maps it into CustomerContact or
 * VendorContact XML objects. The returned count is the sum of the two mapping calls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Core.Mapping;
using static Sage.UK.ZALVADOR.S50.Migration.Common.Mapping;
using Sage.UK.ZALVADOR.S50.Migration.Common.Pages;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;
using Sage.UK.ZALVADOR.Migration.Wizard;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportContacts : S50ExporterBase
    {
        #region Constructor

        /// <summary>
        /// Keeps the page handler so the options page is read only when ExportEntities runs, not
        /// when the exporter is built.
        /// </summary>
        public ExportContacts(IExportWriter writer, XmlDocument docMapping, IPageContentHandler pageContent)
            : base(writer, docMapping)
        {
            _pageContent = pageContent;
        }

        #endregion

        #region Private members

        private IPageContentHandler _pageContent = null;

        #endregion

        #region Properties

        public override string SectionName
        {
            get { return "ContactDetails"; }
        }

        public override StatusArea StatusArea
        {
            get
            {
                return StatusArea.Reports;
            }
        }

        #endregion

        #region Method
        /// <summary>
        /// Map Contact entities data into XML using entity object and write cross reference into database
        /// </summary>
        protected override int ExportEntities()
        {
            int cntItem = 0;
            bool importInactiveVendors = false;
            bool importInactiveCusomer = false;
            // The options page must supply a MappingModel; because of the as cast, any other type
            // gives null here.
            var model = _pageContent.PageContent(S50PageName.PAGE_OPTION) as MappingModel;
            foreach (IGenericMapper mapper in model.Mappers)
            {
                if (mapper.Type == MapperType.MigrationOptions)
                {
                    // Only mappers of the MigrationOptions type are scanned, and each key is
                    // matched on its Key string against the question ids. Convert.ToInt32 throws
                    // if the chosen answer's Key is not numeric.
                    foreach (IIndexItem item in mapper.Mappings.Keys)
                    {
                        if (item.Key.Equals(EQuestionIds.Customer.ToString()))
                        {
                            // The flag is true when the answer chosen for the customer question
                            // equals the exclude-inactive option value. If there are
                            // repeated keys, the last one wins.
                            importInactiveCusomer =
                                MigrationOptions.AllCustomers_WithTransactionsOnly.ToShort() == Convert.ToInt32(mapper.Mappings[item].Key);
                        }
                        if (item.Key.Equals(EQuestionIds.Supplier.ToString()))
                        {
                            // Same rule as for customers, using the supplier question and its
                            // with-transactions-only option.
                            importInactiveVendors =
                                MigrationOptions.AllSuppliers_WithTransactionsOnly.ToShort() == Convert.ToInt32(mapper.Mappings[item].Key);
                        }
                    }
                }
            }

            IEnumerable<S50Customer> customers = null;
            RecordsScanner.Instance.GetEntities(ref customers);
            // GetEntities fills the variable through ref. When the flag is set, a record is kept
            // if it is active, has a non-zero open balance or has at least one transaction.
            // Example: inactive, balance 0 and 0 transactions is dropped; inactive with balance
            // 12.50 is kept.
            if (importInactiveCusomer)
                customers = customers.Where(u => (u.Inactive == false || u.OpenBalance != 0 || u.NumberTrans > 0)).ToList();
            // ToList above materialises the filtered set before it is passed by ref, and the count
            // returned here starts the running total.
            cntItem += MapEntitiesToXml<S50Customer, CustomerContact>(ref customers);

            IEnumerable<S50Vendor> vendors = null;
            RecordsScanner.Instance.GetEntities(ref vendors);
            if (importInactiveVendors)
                vendors = vendors.Where(u => (u.Inactive == false || u.OpenBalance != 0 || u.NumberTrans > 0)).ToList();
            cntItem += MapEntitiesToXml<S50Vendor, VendorContact>(ref vendors);
            return cntItem;
        }

        #endregion
    }
}
