/*
 * Base type the overlay manager stores handlers as; Refresh does nothing unless overridden.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class UIControOverlayHandlerBase
    {
        public virtual void Refresh()
        {
        }
    }
}
