/*
 * Read-only title and body strings for one warning message.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IWarningMessageNotification
        {
        String MessageTitle { get; }
        String MessageBody { get; }
        }
    }
