/*
 * Extends IImporter2 so child importers can be added, and adds a flag that records whether setup
 * is done.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public interface ICompositeImporter : IImporter2
    {
        void AddImporter(IImporter2 importer);
        bool IsConfigured { get; set; }
    }
}
