using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    /// <summary>
    /// Status area this converter reports its own errors under.
    /// </summary>
    public static class Software
    {
        public const StatusArea Importer = StatusArea.Importer;
    }
}
