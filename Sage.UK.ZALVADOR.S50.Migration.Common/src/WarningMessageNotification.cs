/*
 * Carries a warning's title and body to a notifier; NewMappingGrid sets the title to the fixed
 * item's description.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class WarningMessageNotification : IWarningMessageNotification
    {
        public WarningMessageNotification(string messageTitle, string messageBody)
        {
            MessageTitle = messageTitle;
            MessageBody = messageBody;
        }
        public string MessageTitle { get; private set; }

        public string MessageBody { get; private set; }
    }
}
