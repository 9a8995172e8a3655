/*
 * Holds one tax adjustment as plain settable values with no logic of their own: a decimal Amount,
 * the TaxId it applies to, and the two integer account numbers AccountNoSale and AccountNoPur.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.DataRecords;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Reporting;
using Sage.UK.ZALVADOR.S50.Migration.Common.Utilities;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entities;
using Sage.UK.ZALVADOR.S50.Migration.Common.Core.Mapping;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class TaxAdjustment
    {
        public decimal Amount { get; set; }
        public int TaxId { get; set; }
        public int AccountNoSale { get; set; }
        public int AccountNoPur { get; set; }
    }
}
