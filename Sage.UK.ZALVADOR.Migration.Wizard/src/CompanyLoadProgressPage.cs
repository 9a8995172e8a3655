/*
 * Runs a list of named actions one after another on a background thread, while a marquee bar and a
 * message label show the name of the current action, and a Cancel button can stop the run between
 * actions. A single CancellationTokenSource, created in the constructor, links the two:
 * PerformTasks reads its token and disposes it when the run ends, and btnCancel_Click cancels it.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class CompanyLoadProgressPage : MigrationPage
    {
        /// <summary>
        /// Made once per page, so the page supports one run; after PerformTasks disposes it, Cancel
        /// calls throw ObjectDisposedException, which btnCancel_Click catches.
        /// </summary>
        private readonly CancellationTokenSource _cancelTokenSource;
        public CompanyLoadProgressPage()
        {
            InitializeComponent();
            PageTitle = "#CompanyLoadProgressPage_PageTitle#";
            SetPageProperties();
            _cancelTokenSource = new CancellationTokenSource();
        }

        private void SetPageProperties()
        {
            lblDescribeCompanyLoad.Text = "#DataBloxLoadingPage_ActionText#";
        }

        /// <summary>
        /// Each key is shown before its action runs, and the token is checked only between actions,
        /// so a running action always finishes first. Any exception, cancellation included, ends
        /// the loop, and its message is written to lblMessage.
        /// </summary>
        private async void PerformTasks(IEnumerable<KeyValuePair<string, Action>> tasks)
        {
            var token = _cancelTokenSource.Token;
            // Progress<string> captures the UI context when it is created here, so its callback
            // updates the label on the UI thread.
            IProgress<string> progress = new Progress<string>(value => { lblMessage.Text = value; });
            try
            {
                await Task.Run(() =>
                {
                    foreach (var task in tasks)
                    {
                        if (token.IsCancellationRequested)
                        {
                            throw new OperationCanceledException();
                        }

                        // Inside Task.Run this is a worker thread, so the label must be set
                        // through Invoke, which waits for the UI thread.
                        if (lblMessage.InvokeRequired)
                        {
                            lblMessage.Invoke(new MethodInvoker(() => { lblMessage.Text = task.Key; }));
                        }

                        // Marquee style progressbar doesn't support progress report
                        if (barProgress.Style != ProgressBarStyle.Marquee)
                        {
                            progress.Report(task.Key);
                        }

                        task.Value();
                    }
                }, token);
            }
            catch (Exception ex)
            {
                // After the await, execution is back on the UI thread, so the label can be set
                // directly.
                lblMessage.Text = ex.Message;
            }
            finally
            {
                _cancelTokenSource.Dispose();
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Disabled first so that repeated clicks send no further cancel requests.
            btnCancel.Enabled = false;
            try
            {
                _cancelTokenSource.Cancel();
            }
            catch (ObjectDisposedException)
            {
                // The tasks have already ended, so there is nothing left to cancel.
            }
        }
    }
}
