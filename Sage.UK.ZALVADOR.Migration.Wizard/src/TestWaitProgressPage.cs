/*
 * Supplies a single-bar progress page whose only task waits about ten seconds while polling for
 * cancellation. PrepareTasks must run before the task starts, because the wait reads the token
 * source it stores.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class TestWaitProgressPage : ISingleBarProgressStrategy
    {
        private CancellationTokenSource _cancelTokenSource;

        public string ProcessCaption
        {
            get
            {
                return "Testing some data";
            }
        }

        public string PageName
        {
            get { return "TestWaitProgressPage"; }
        }

        public string PageTitle
        {
            get { return "loading QuickBooks data"; }
        }

        public void PrepareTasks(IPluginManager pluginManager, IWizardHandler wizardHandler, CancellationTokenSource cancelTokenSource)
        {
            _cancelTokenSource = cancelTokenSource;
        }

        private void WaitTenSeconds()
        {
            // 100 sleeps of 100 ms give roughly ten seconds; checking after each sleep means a
            // cancel request is noticed within about 100 ms and surfaces as
            // OperationCanceledException.
            for (int i = 0; i < 100;i++)
            {
                Thread.Sleep(100);

                if (_cancelTokenSource.IsCancellationRequested)
                {
                    throw new OperationCanceledException();
                }
            }
        }

        public IEnumerable<KeyValuePair<string, Action>> LoadTasks()
        {
            yield return new KeyValuePair<string, Action>("Waiting for 10 seconds", WaitTenSeconds);
        }
    }
}
