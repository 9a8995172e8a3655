using System.Drawing;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Colours of the pages' message toasts: the background of error and warning messages.
    /// </summary>
    public static class ColorScheme
    {
        public static readonly Color BrightRed = Color.FromArgb(255, 242, 240);

        public static readonly Color BrightOrange = Color.FromArgb(255, 249, 240);
    }
}
