/*
 * Keyed record holder: a string Key and an untyped object Record.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IDataEntity
    {
        string Key { get; set; }
        object Record { get; set; }
    }
}
