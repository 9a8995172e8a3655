/*
 * Turns one source entity into a target entity; Importer skips writing when the result is null.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.Common
{
    public interface IConverter
    {
        ITargetEntity Convert(ISourceEntity source);
    }
}
