/*
 * Supplies tax profiles as mapping entities, either loaded from the company database through
 * RecordsScanner or taken as a ready list by the second constructor. GetEntity finds a profile by
 * the string form of its Id, and ListOfKeys turns each profile into a display item in the list's
 * own order, using French names for French-language cultures and adding a label to legacy taxes.
 * Dispose only sets a flag, and the list stays readable afterwards.
 */
using System.Collections.Generic;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Threading;
using System;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    public class TaxProfileProvider : IEntityProvider, IDisposable
    {
        private IEnumerable<S50TaxProfile> _s50TaxProfile;
        private bool disposedValue;

        public string EntityName
        {
            get => "#MappingGrid_Sage50Heading_Taxes#";
        }

        public TaxProfileProvider()
        {
            _s50TaxProfile = GetTaxProfile();
        }

        /// <summary>
        /// The given list is used as it is, with no scanner call and no error report; a null list
        /// behaves like a failed load.
        /// </summary>
        public TaxProfileProvider(IEnumerable<S50TaxProfile> s50TaxProfile)
        {
            _s50TaxProfile = s50TaxProfile;
        }

        #region IEntityProvider impl
        public int Count => _s50TaxProfile?.Count() ?? 0;

		public IDataEntity GetEntity(string id)
        {
            // Every miss here, including an id that matches no profile, returns a NullDataRecord.
            if (string.IsNullOrEmpty(id) || _s50TaxProfile == null)
                return new NullDataRecord();

            S50TaxProfile taxProfile = _s50TaxProfile.FirstOrDefault(rate => rate.Id.ToString() == id);

            if (taxProfile == null)
                return new NullDataRecord();

            return new DataRecord(taxProfile.Id.ToString(), taxProfile);
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            // Returns null rather than an empty sequence when no profiles were loaded.
            if (_s50TaxProfile == null)
                return null;

            var legacyTax = " (" + ResourceUtil.GetString("Mapping_LegacyTax") + ")";
            var lang = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower();

            // Each label is the localized name, two spaces, the tax number and, for a legacy tax,
            // the legacy label in parentheses, e.g. GST  12345 (label). The language and label are
            // read once per call, while the Select is deferred, so items and tags are rebuilt on
            // each enumeration.
            return _s50TaxProfile.Select(p => new IndexItem(p.Id.ToString(),
                ((lang == "fr" || lang == "fr-ca") ? p.NameF : p.Name) + "  " + p.TaxNumber + (p.IsLegacyTax ? legacyTax : ""),
                CreateTags(p)));
        }

        private Dictionary<string, string> CreateTags(S50TaxProfile taxProfile)
        {
            // Null names become empty strings, and the linked sales and purchase accounts appear
            // only when greater than 0, else as empty strings, so all four keys are present.
            return new Dictionary<string, string>()
            {
                { "Name", taxProfile.Name ?? "" },
                { "NameF", taxProfile.NameF ?? "" },
                { "ActSal", taxProfile.linkedAcctSal > 0 ? taxProfile.linkedAcctSal.ToString() : "" },
                { "ActPur", taxProfile.linkedAcctPur > 0 ? taxProfile.linkedAcctPur.ToString() : "" }
            };
        }

        private IEnumerable<S50TaxProfile> GetTaxProfile()
        {
            IEnumerable<S50TaxProfile> cust = null;
            // A null query is passed and the profiles come back through the ref argument; on
            // FILENAME_INVALID an error is reported and the provider keeps no list.
            PreScan ps = RecordsScanner.Instance.GetEntities(ref cust, null);
            if (PreScan.FILENAME_INVALID == ps)
            {
                Status.Error(StatusArea.ENTITY_SCANNER, ResourceUtil.GetString("ErrorReport_LoadTaxProfile"), null, 0, "");
                return null;
            }

            return cust;
        }

        /// <summary>
        /// Only marks the object disposed; nothing is released, and repeated calls change nothing.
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
            // Do not change this code. Put cleanup code in Dispose(bool disposing) above.
            Dispose(true);
        }
        #endregion /* IEntityProvider impl */
    }
}
