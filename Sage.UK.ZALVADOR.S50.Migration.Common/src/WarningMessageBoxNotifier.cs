/*
 * Shows each warning as a modal message box with an OK button and an asterisk icon; the call
 * blocks until the user closes it.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class WarningMessageBoxNotifier : IWarningMessageNotifier
    {
        public void Notify(IWarningMessageNotification message)
        {
            MessageBox.Show(message.MessageBody, message.MessageTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Asterisk);
        }
    }
}
