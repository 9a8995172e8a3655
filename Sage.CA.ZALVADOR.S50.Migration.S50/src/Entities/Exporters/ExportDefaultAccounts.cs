/*
 * Declares an exporter with no members of its own beyond ExporterBase.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Exporters
{
    public class ExportDefaultAccounts : ExporterBase, IExport
    {
    }
}
