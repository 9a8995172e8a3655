/*
 * Loads company-wide settings and writes them to the Globals section: company dates with their
 * historic dates, linked accounts, other company properties, tax authorities with their mapped tax
 * types, and company taxes with their detail rows. Several results are kept in static fields and
 * exposed through static properties. Other exporters therefore depend on this export having run
 * first; for example, the unpaid journal export reads the company dates. If loading tax
 * authorities or company taxes returns PreScan.Cancel, the method stops early and returns the
 * count reached so far.
 */
using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportGlobals : S50ExporterBase
    {
        #region Constructor

        public ExportGlobals(IExportWriter writer, System.Xml.XmlDocument docMapping, IPageContentHandler pageContent)
            : base(writer, docMapping)
        {
            _pageContent = pageContent;
        }

        #endregion

        #region Private members

        private IPageContentHandler _pageContent = null;
        /// <summary>
        /// These fields are static, so the values loaded by the latest run are shared by all
        /// instances and read through the static properties below.
        /// </summary>
        private static IEnumerable<S50CompanyTax> _s50CompanyTaxes = null;

        private static IEnumerable<S50LinkedAccount> _s50LinkedAccount;
        private static IEnumerable<S50CompanyDate> s50CompanyDates;

        #endregion

        #region Properties
        public override string SectionName
        {
            get { return "Globals"; }
        }

        /// <summary>
        /// Filled by ExportUnpaidJournalEntry, not by this class.
        /// </summary>
        public static List<S50Journal> S50Journals { get; set; }

        /// <summary>
        /// Returns the company tax detail values
        /// </summary>
        public static IEnumerable<S50CompanyTax> S50CompanyTaxes
        {
            get { return _s50CompanyTaxes; }
        }

        /// <summary>
        /// Returns the company level linked accounts values
        /// </summary>
        public static S50LinkedAccount S50LinkedAccount
        {
            get {
                var account = _s50LinkedAccount;
                return account == null ? null : account.ElementAt(0);
            }
        }

        /// <summary>
        /// Returns the company dates values
        /// </summary>
        public static S50CompanyDate S50CompanyDate
        {
            // Same pattern as S50LinkedAccount: null until ExportEntities has loaded the rows, and
            // afterwards the first loaded row.
            get {
                var dates = s50CompanyDates;
                return dates == null ? null : dates.ElementAt(0);
            }
        }

        public override StatusArea StatusArea
        {
            get { return StatusArea.Reports; }
        }

        #endregion

        #region Methods
        /// <summary>
        /// Method for mapping the entities from DB to Object context
        /// </summary>
        protected override int ExportEntities()
        {
            int cntItem = 0; 

            // Get company dates like start date and fiscal end date.
            GetEntities(ref s50CompanyDates);

            //load company historic dates for s50CompanyDates
            IEnumerable<S50CompanyHistDate> s50CompanyHistDates = null;
            GetEntities(ref s50CompanyHistDates);
            // Historic dates are attached only to the first company-date row, and only when such a
            // row was loaded. A null result leaves the list null rather than empty.
            if (S50CompanyDate != null)
                S50CompanyDate.S50CompanyHistDates = s50CompanyHistDates == null
                    ? null
                    : s50CompanyHistDates.ToList();


            // Get all company linked accounts
            GetEntities(ref _s50LinkedAccount);
            cntItem += MapEntitiesToXml<S50LinkedAccount, LinkedAccounts>(ref _s50LinkedAccount);

            // Get other company properties
            cntItem += GetEntitiesAndMap<S50CompanyOth, CompanyOther>();



            // Checks the linked account's four default receivable and payable accounts. An
            // inconsistency is reported as an error, but the export continues.
            if (!RecordsScanner.Instance.CheckSage50ARAPDataConsistency(S50LinkedAccount.DefaultAccountReceivable, S50LinkedAccount.DefaultReceivableDepositsAndPrepaid, S50LinkedAccount.DefaultAccountPayable, S50LinkedAccount.DefaultPayablePrepaymentAndPrepaid))
            {
                Status.Error(StatusArea, ResourceUtil.GetString("Message_DataInconsistency_Found"));
            }

            IEnumerable<S50TaxAuth> taxAuths = null;
            if(GetEntities(ref taxAuths) == PreScan.Cancel)
                return cntItem;

            var model = _pageContent.PageContent(S50PageName.PAGE_MAPPING_TAX) as S50MappingModel;
            // Only the first mapper's mappings are consulted. Each tax authority is matched by
            // comparing the mapping key's Key with its Id as text; for example, Id 3 matches key
            // "3". When nothing matches, FirstOrDefault gives a default pair whose Value is null,
            // and the authority keeps its current MappedTaxType.
            if (model.Mappers.Count > 0 && taxAuths.Count() > 0)
            {
                foreach (var taxAuth in taxAuths)
                {
                    var mapping = model.Mappers[0].Mappings.Where(item => item.Key.Key == taxAuth.Id.ToString()).FirstOrDefault();
                    if (mapping.Value != null)
                    {
                        taxAuth.MappedTaxType = mapping.Value.TagValue("TaxType");
                    }
                }
            }            

            cntItem += MapEntitiesToXml<S50TaxAuth, TaxAuthority>(ref taxAuths);

            // Cleared before the reload so the static property holds only this run's taxes.
            _s50CompanyTaxes = null;
            if (GetEntities(ref _s50CompanyTaxes) == PreScan.Cancel)
                return cntItem;

            IEnumerable<S50CompanyTaxDetail> taxDetails = null;
            GetEntities(ref taxDetails);
            // Each tax gets the non-null detail rows whose TaxCodeId equals its Id. For example,
            // tax 5 receives every detail with TaxCodeId 5, and a tax with no matching detail gets
            // an empty list.
            foreach (var tax in _s50CompanyTaxes)
            {
                var taxDetailList = taxDetails.Where(taxDetail => taxDetail != null
                    && taxDetail.TaxCodeId == tax.Id).ToList();
                tax.TaxDetails = taxDetailList;
            }

            cntItem += MapEntitiesToXml<S50CompanyTax, CompanyTax>(ref _s50CompanyTaxes);

            return cntItem;
        }
        #endregion
    }
}
