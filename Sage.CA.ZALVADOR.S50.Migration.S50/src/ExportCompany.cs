/*
 * Exports the company record. It reads the S50CompanyRecord rows and takes the first one. It
 * overwrites that row's name, address, phone and accounts start date with SageMigration's company
 * values, then fills in the contact count, the bank account count and the file version fields.
 * Finally it maps the rows to the Company XML object. The contact count depends on the answers
 * stored on the migration options page.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Properties;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class ExportCompany : S50ExporterBase
    {
        private readonly IPageContentHandler _pageContent;

        public ExportCompany(IExportWriter writer, XmlDocument docMapping, IPageContentHandler pageContent)
            : base(writer, docMapping)
        {
            _pageContent = pageContent;
        }

        public override string SectionName
        {
            get
            {
                return "CompanyDetails";
            }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.ExportCompany; }
        }

        protected override int ExportEntities()
        {
            IEnumerable<S50CompanyRecord> allCompanies = null;
            // When there are no company rows, nothing is written and zero is returned.
            if(GetEntities<S50CompanyRecord>(ref allCompanies) == PreScan.NoData)
            {
                return 0;
            }

            // Only the first row is updated here, but MapEntitiesToXml is given the whole
            // allCompanies sequence.
            var company = allCompanies.ToList()[0];
            UpdateAddress(company);

            var useVendors = false;
            var useCustomers = false;

            // Searches the options page's mappers for the one named by the QA mapping description.
            // Its answers to the account-list and vendor-list questions set the two flags. Each
            // flag is true only when the stored answer, converted to int, equals the Customers or
            // the Vendors option value.
            foreach (var me in (_pageContent.PageContent(S50PageName.PAGE_OPTION) as MappingModel).Mappers)
            {
                if (me.Name.Equals(Resources.QAMappingDescription))
                {
                    foreach (var key in me.Mappings.Keys)
                    {
                        if (key.Key.Equals(Mapping.EQuestionIds.AccountListMapping.ToString()))
                        {
                            useCustomers = Mapping.MigrationOptions.Customers.ToShort() == Convert.ToInt32(me.Mappings[key].Key);
                        }
                        if (key.Key.Equals(Mapping.EQuestionIds.VendorListMapping.ToString()))
                        {
                            useVendors = Mapping.MigrationOptions.Vendors.ToShort() == Convert.ToInt32(me.Mappings[key].Key);
                        }
                    }
                }
            }

            // Each flag is passed to GetDataCounts for its contact type, and the customer and
            // vendor counts are added together into ContactCount.
            company.ContactCount = RecordsScanner.Instance.GetDataCounts<S50Customer>(useCustomers) + RecordsScanner.Instance.GetDataCounts<S50Vendor>(useVendors);
            company.BankAccountCount = 0;
            company.ReleaseNo = FileVersion.ReleaseNo;
            company.DBVersion = FileVersion.DBVersion;

            return MapEntitiesToXml<S50CompanyRecord, Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Company>(ref allCompanies);
        }

        private S50FileVer FileVersion
        {
            get
            {
                IEnumerable<S50FileVer> fv = null;
                // Each read of FileVersion runs GetEntities again and yields the first row or
                // null, so the two reads above run it twice.
                GetEntities<S50FileVer>(ref fv);
                return fv.FirstOrDefault();
            }
        }
         

        private void UpdateAddress(S50CompanyRecord record)
        {
            record.Name = SageMigration.CompanyName;
            record.Street1 = SageMigration.CompanyAddress1 ;
            record.Street2 = SageMigration.CompanyAddress2 ;
            record.City = SageMigration.CompanyCity ;
            record.Prov = SageMigration.CompanyProvince;
            record.Country = SageMigration.CompanyCountry ;
            record.PostCode = SageMigration.CompanyPostCode ;
            record.Phone1 = SageMigration.CompanyPhone ;
            record.AccountsStartDate = SageMigration.AccountsStartDate;
        }
    }
}
