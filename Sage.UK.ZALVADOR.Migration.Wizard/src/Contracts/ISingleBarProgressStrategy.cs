/*
 * Has the same shape as the two-bar strategy but no updater step: a caption, a setup call, and
 * tasks as string keys paired with actions.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;
using System.Threading;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public interface ISingleBarProgressStrategy
    {
        string ProcessCaption { get; }

        void PrepareTasks(IPluginManager pluginManager, IWizardHandler wizardHandler, CancellationTokenSource cancelTokenSource);   

        IEnumerable<KeyValuePair<string, Action>> LoadTasks();
    }
}
