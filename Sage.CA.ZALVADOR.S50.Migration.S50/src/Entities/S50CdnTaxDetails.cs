using System.Collections.Generic;
using System.Linq;
using Sage.CA.ZALVADOR.S50.Migration.S50.DataAccess;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// One rate row for each tax code, authority and revision range.
    /// </summary>
    public class S50CdnTaxDetails : IRecord
    {
        [Field("lTaxId")]
        public int TaxId { get; set; }
        [Field("lTaxAuth")]
        public int TaxAuth { get; set; }
        [Field("lFirstRev")]
        public int lFirstRev { get; set; }
        [Field("lLastRev")]
        public int lLastRev { get; set; }
        [Field("dPct")]
        public decimal Percentage { get; set; }
        [Field("bInPrice")]
        public bool IncludedInPrice { get; set; }
        [Field("bRefundbl")]
        public bool IsRefundabe { get; set; }
        [Field("nStatus")]
        public int Status { get; set; }

        public Query GetDefaultQuery()
        {
            return new Query()
            {
                SqlQuery = Utility.GetQueryStr("S50_SCANNER_SQLSELECT_CDN_TAX_DETAILS")
            };
        }
    }

    /// <summary>
    /// Loads every tax detail row once, on first use; later changes to the company file are not
    /// seen.
    /// </summary>
    public class S50CdnTaxDetailSingleton
    {
        private static readonly System.Lazy<S50CdnTaxDetailSingleton> _instance = new System.Lazy<S50CdnTaxDetailSingleton>(() => new S50CdnTaxDetailSingleton());
        IEnumerable<S50CdnTaxDetails> _cdnTaxDetails;

        private S50CdnTaxDetailSingleton()
        {
            RecordsScanner.Instance.GetEntities<S50CdnTaxDetails>(ref _cdnTaxDetails, null);
        }

        public static S50CdnTaxDetailSingleton Instance
        {
            get
            {
                return _instance.Value;
            }
        }

        //Why TaxAuth is passed although it may not be needed ?
        //It is because same tax id may have multiple entries with different TaxAuth for the same revision e.g. GST = 100, TaxAuth = 0, Revision =0 ,PST = 200
        //TaxAuth = 1, Revision =0 
        //in the invoice record we only store the tax id (lTaxCode) and its revision (lTaxRev). So we also have to search for tax percentage using different
        //TaxAuth OR sum the percentages for the same TaxId, TaxRev 
        //Using TaxAuth maintains the one to one mapping between tax auth and taxes charged for a tax code with a revision.
        public S50CdnTaxDetails GetTaxDetail(int taxId, int revision, int taxAuth)
        {
            // Returns null when no row covers the revision; if ranges overlap, the first row wins.
            return
                _cdnTaxDetails.Where(
                    t => t.TaxId == taxId && t.TaxAuth == taxAuth && revision >= t.lFirstRev && revision <= t.lLastRev)
                    .FirstOrDefault();
        }

        /// <summary>
        /// Returns every authority's row for the code and revision, and an empty list when none
        /// match.
        /// </summary>
        public IList<S50CdnTaxDetails> GetTaxDetail(int taxId, int revision)
        {
            return
                _cdnTaxDetails.Where(
                    t => t.TaxId == taxId && revision >= t.lFirstRev && revision <= t.lLastRev)
                    .ToList();
        }
    }
}
