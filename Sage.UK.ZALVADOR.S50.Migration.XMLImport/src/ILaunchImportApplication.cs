/*
 * Declares launching an application on a data path, returning success as a bool.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public interface ILaunchImportApplication
    {
        bool LaunchApplication(string dataPath);
    }
}
