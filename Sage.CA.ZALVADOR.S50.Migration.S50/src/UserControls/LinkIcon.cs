using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.UserControls
{
    /// <summary>
    /// Defines the link icon
    /// </summary>
    public enum LinkIcon
    {
        /// <summary>
        /// For PDF file
        /// </summary>
        PDF,

        /// <summary>
        /// For folder
        /// </summary>
        FOLDER
    }

}
