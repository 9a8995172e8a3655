using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers
{
    /// <summary>
    /// The status areas the receipt and payment importers report under.
    /// </summary>
    public static class AreaConstants
    {
        public const StatusArea Processing = StatusArea.Converting;
        public const StatusArea Helper = StatusArea.General;
    }
}
