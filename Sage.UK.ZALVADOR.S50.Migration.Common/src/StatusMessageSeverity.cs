/*
 * Information is an alias of Info, so both equal 0, the default value.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum StatusMessageSeverity
    {
        Info,
        Warn,
        Error,
        Text,
        Information = Info
    }
}
