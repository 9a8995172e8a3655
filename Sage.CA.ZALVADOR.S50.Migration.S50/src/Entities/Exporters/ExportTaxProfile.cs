/*
 * Exports tax profiles to the TaxProfiles section by loading S50TaxProfile records and mapping
 * them into TaxProfile XML objects in a single call. All of the work is done by GetEntitiesAndMap,
 * and the count it returns becomes the export result.
 */
using System.Linq;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportTaxProfile : S50ExporterBase
    {
        #region Constructor

        public ExportTaxProfile(IExportWriter writer, XmlDocument docMapping)
            : base(writer, docMapping)
        {
        }

        #endregion

        #region Properties

        public override string SectionName
        {
            get { return "TaxProfiles"; }
        }

        public override StatusArea StatusArea
        {
            get
            {
                return StatusArea.Reports;
            }
        }

        #endregion

        #region Methods
        /// <summary>
        /// Method for mapping the entities from DB to Object context
        /// </summary>
        protected override int ExportEntities()
        {
            // No query or filter is passed here, so loading and mapping rely on GetEntitiesAndMap
            // alone.
            return GetEntitiesAndMap<S50TaxProfile, TaxProfile>();
        }
        #endregion
    }
}
