/*
 * Drives two progress bars through a fixed, timed sequence to exercise a double-bar progress page.
 * PrepareTasks keeps the cancellation source, and PrepareUpdaters binds each bar and label to its
 * own UpdateProgress. Both must run before the single task from LoadTasks starts. That task fills
 * bar one in 5 steps and then bar two in 8, at about a second per step, so a full run takes
 * roughly 13 seconds.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class TestTwoBarProgress : IDoubleBarProgressStrategy
    {
        private readonly IUpdateProgress _updaterOne = new UpdateProgress();
        private readonly IUpdateProgress _updaterTwo = new UpdateProgress();
        private CancellationTokenSource _cancelTokenSource;

        public string ProcessCaption => "Migrating Data";
        public string PageName => "TestTwoBarProgress";
        public string PageTitle => "testing the two bar progress page";

        private const int StepsInOne = 5;
        private const int StepsInTwo = 8;

        /// <summary>
        /// Only the cancellation source is kept. The plugin manager and wizard handler are ignored.
        /// </summary>
        public void PrepareTasks(IPluginManager pluginManager, IWizardHandler wizardHandler,
            CancellationTokenSource cancelTokenSource)
        {
            _cancelTokenSource = cancelTokenSource;
        }

        public void PrepareUpdaters(ProgressBar progressOne,
            Label labelOne,
            ProgressBar progressTwo,
            Label labelTwo)
        {
            _updaterOne.PrepareControls(progressOne, labelOne);
            _updaterTwo.PrepareControls(progressTwo, labelTwo);
        }

        public IEnumerable<KeyValuePair<string, Action>> LoadTasks()
        {
            return new[]
            {
                new KeyValuePair<string, Action>(
                    "Test two bar progress",
                    RunMe)
            };
        }

        private void RunMe()
        {
            // The bars run one after the other, so bar two stays untouched until bar one shows
            // Complete.
            UpdateBar(_updaterOne, StepsInOne);
            UpdateBar(_updaterTwo, StepsInTwo);
        }

        private void UpdateBar(IUpdateProgress updater, int numberOfSteps)
        {
            updater.SetNumberOfSteps(numberOfSteps);
            for (int i = 0; i < numberOfSteps; i++)
            {
                WaitOneSecond();
                updater.IncrementProgress();
                // i starts at zero, so with 5 steps the label reads Step: 0 through Step: 4, and
                // then Complete replaces it.
                updater.UpdateLabel($"Step: {i}");
            }
            updater.FinishProgress("Complete");
        }

        private void WaitOneSecond()
        {
            // Ten 100 ms sleeps replace one 1 s sleep, so a cancel request is seen within about
            // 100 ms and ends the task by throwing.
            for (int i = 0; i < 10; i++)
            {
                Thread.Sleep(100);
                if (_cancelTokenSource.IsCancellationRequested)
                {
                    throw new OperationCanceledException();
                }
            }
        }
    }
}
