/*
 * Describes a process shown on two progress bars, each with a label. It receives the plugin
 * manager, the wizard handler and a cancellation source, then supplies its work as string keys
 * paired with actions.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard.Contracts
{
    public interface IDoubleBarProgressStrategy
    {
        string ProcessCaption { get; }

        void PrepareTasks(IPluginManager pluginManager, IWizardHandler wizardHandler, CancellationTokenSource cancelTokenSource);

        void PrepareUpdaters(ProgressBar progressOne, Label labelOne, ProgressBar progressTwo, Label labelTwo);

        IEnumerable<KeyValuePair<string, Action>> LoadTasks();
    }
}
