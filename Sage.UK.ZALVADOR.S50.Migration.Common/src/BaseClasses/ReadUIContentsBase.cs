/*
 * Declares an internal class whose only constructor takes no arguments and does nothing.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common.BaseClasses
{
    class ReadUiContentsBase
    {
        public ReadUiContentsBase()
        {

        }  
    }
}
