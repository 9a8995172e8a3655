/*
 * A single Notify call that takes an IWarningMessageNotification.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IWarningMessageNotifier
        {
        void Notify(IWarningMessageNotification message);
        }
    }
