/*
 * Discards every warning: Notify does nothing.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class WarningMessageDebugNotifier : IWarningMessageNotifier
    {
        public void Notify(IWarningMessageNotification message)
        {
        }
    }
}
