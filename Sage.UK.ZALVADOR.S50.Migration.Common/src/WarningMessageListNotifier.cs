/*
 * Records each warning by appending it to a list supplied by the caller, so the caller can inspect
 * them afterwards.
 */
using System.Collections.Generic;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class WarningMessageListNotifier : IWarningMessageNotifier
    {
        private readonly List<IWarningMessageNotification> _receivedMessages;

        public WarningMessageListNotifier(List<IWarningMessageNotification> receivedMessages)
        {
            // The caller's own list is stored, not a copy, so added messages appear there.
            _receivedMessages = receivedMessages;
        }

        public void Notify(IWarningMessageNotification message)
        {
            _receivedMessages.Add(message);
        }
    }
}
