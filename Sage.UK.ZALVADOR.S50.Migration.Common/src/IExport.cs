/*
 * Declares a single parameterless Export that returns an int.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IExport
        {
        int Export();
        }

    }
