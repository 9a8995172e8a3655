/*
 * Icon kind for a link; PDF is 0 and so is the default.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum LinkIcon
    {
        PDF,          // 0
        FOLDER        // 1
    }
}
