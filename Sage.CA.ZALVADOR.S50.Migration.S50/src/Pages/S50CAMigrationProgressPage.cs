/*
 * Runs the migration for one wizard visit: pre-migration scans first, then clearing the status
 * areas and controls, a new cancellation source and an asynchronous start. Start has the strategy
 * bind the two bars and labels and build its tasks, then PerformTasks runs the named actions on a
 * worker thread and shows each name in lblMessage. The cancellation source is shared by
 * OnPageBegin, Start, PerformTasks and OnFormClosing, so OnPageBegin must replace it before
 * calling Start, because Start disposes it at the end. Any exception, including a cancellation,
 * decides navigation through a single flag in Start.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

using Sage.UK.ZALVADOR.S50.Migration.Common;

using Sage.UK.ZALVADOR.Migration.Wizard;
using ButtonState = Sage.UK.ZALVADOR.Migration.Wizard.ButtonState;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard.Progress;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// Runs the migration tasks off the UI thread with two progress bars. Completion moves next;
    /// any error or cancellation moves back.
    /// </summary>
    public class S50CAMigrationProgressPage : MigrationPage
    {
        #region Fields

        /// <summary>
        /// Replaced on each visit in OnPageBegin and disposed in Start's finally block, so it lives
        /// for one run only.
        /// </summary>
        private CancellationTokenSource CancellationToken;
        /// <summary>
        /// Created once and reused on every visit; Start calls PrepareUpdaters and PrepareTasks
        /// again each time, so each run gets current controls and handler.
        /// </summary>
        private IDoubleBarProgressStrategy ProgressStrategy;

        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.ProgressBar barProgressTwo;
        private System.Windows.Forms.Label lblStatusTwo;
        private System.Windows.Forms.ProgressBar barProgressOne;
        private System.Windows.Forms.Label lblStatusOne;
        private System.Windows.Forms.Label lblMessage;

        #endregion Fields

        #region Constructors

        public S50CAMigrationProgressPage()
        {
            InitializeComponent();

            PageTitle = "#MigrationProcessPage_PageTitle#";
            // The user cannot step away; the page leaves by itself through GoNext or GoBack when
            // Start finishes.
            IncludeInHistory = false;
            NextButtonEnabled = ButtonState.Disabled;
            BackButtonEnabled = ButtonState.Disabled;

            CancellationToken = new CancellationTokenSource();
            ProgressStrategy = new MigrationStrategy();
        }

        #endregion Constructors

        #region Overridden Methods

        public override void OnPageBegin()
        {
            // A failed setup or scan leaves at once, before the status areas, controls or
            // cancellation source are touched.
            if (!PerformPreMigrationScans())
            {
                GoBack();
                return;
            }

            //Clear the log before starting the process.
            Status.ClearAreaItems(StatusArea.Migration);
            Status.ClearAreaItems(StatusArea.Info);
            Status.ClearAreaItems(StatusArea.Wizard);

            Clear();
            // A new source is needed on every visit because Start disposes the previous one.
            CancellationToken = new CancellationTokenSource();
            CancelButtonEnabled = ButtonState.Enabled;
            //Start migration process
            Start();
        }

        public override void OnFormClosing(object sender, FormClosingEventArgs e)
        {
            CancelButtonEnabled = ButtonState.Disabled;
            // Cancelling marks the token, so PerformTasks throws after its worker returns and
            // Start goes back instead of next.
            CancellationToken.Cancel();
            base.OnFormClosing(sender, e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion Overridden Methods

        #region Private Methods

        private bool PerformPreMigrationScans()
        {
            // SetupImport must succeed before PreMigrationScan is called; both must return true
            // for the migration to start.
            if (!PluginManager.Converter.SetupImport(Handler.Contents))
            {
                return false;
            }

            return PluginManager.Converter.PreMigrationScan();
        }

        private void Clear()
        {
            // Resetting Value before Maximum keeps it in range whatever Maximum the previous run
            // left.
            barProgressOne.Value = 0;
            barProgressOne.Maximum = 100;
            barProgressTwo.Value = 0;
            barProgressTwo.Maximum = 100;

            lblMessage.Text = string.Empty;
            lblStatusOne.Text = string.Empty;
            lblStatusTwo.Text = string.Empty;
        }

        /// <summary>
        /// async void, so every exception must be handled here. Cancellation also lands in the
        /// catch and leads to GoBack.
        /// </summary>
        private async void Start()
        {
            bool errored = false;
            try
            {
                ProgressStrategy.PrepareUpdaters(barProgressOne, lblStatusOne, barProgressTwo, lblStatusTwo);
                // The strategy receives the source itself, not just a token, the same one that
                // OnFormClosing cancels.
                ProgressStrategy.PrepareTasks(PluginManager, Handler, CancellationToken);

                // LoadTasks supplies the name and action pairs, and PerformTasks runs them in the
                // order they are given.
                await PerformTasks(ProgressStrategy.LoadTasks());
            }
            catch (Exception)
            {
                // The exception itself is dropped; only this flag reaches the finally block.
                errored = true;
            }
            finally
            {
                // Disposed on every outcome; it must not be reused after this point.
                CancellationToken.Dispose();
                if (errored)
                {
                    GoBack();
                }
                else
                {
                    GoNext();
                }
            }
        }

        private async Task PerformTasks(IEnumerable<KeyValuePair<string, Action>> tasks)
        {
            if (CancellationToken == null)
            {
                CancellationToken = new CancellationTokenSource();
            }

            // Created on the UI thread, so Report calls from the worker are posted back to that
            // thread.
            var progress = new Progress<string>(value =>
            {
                lblMessage.Text = value;
            });
            // The cast is needed because Progress<T> implements Report explicitly through
            // IProgress<T>.
            var iProgress = progress as IProgress<string>;
            var token = CancellationToken.Token;

            // The token only stops the run if it is cancelled before the worker starts. It is not
            // checked between tasks here.
            await Task.Run(() =>
            {
                foreach (var task in tasks)
                {
                    // Invoke sets the step name synchronously before the task runs. Report alone
                    // would post it later.
                    if (lblMessage.InvokeRequired)
                    {
                        // Invoke blocks the worker until the UI thread has set the text, so the
                        // label shows this step's name while its action runs.
                        lblMessage.Invoke(new MethodInvoker(() => lblMessage.Text = task.Key));
                    }

                    iProgress.Report(task.Key);
                    // Tasks run one after another on a single thread. The first exception stops
                    // the rest and is rethrown at the await.
                    task.Value.Invoke();
                }
            }, token);

            // Cancel requested during the run becomes an exception, so Start goes back instead of
            // next.
            if (token.IsCancellationRequested)
            {
                CancelButtonEnabled = ButtonState.Enabled;
                throw new OperationCanceledException();
            }
        }

        /// <summary>
        /// Creates the message label and the two bar and label pairs with placeholder text, which
        /// Clear empties before each run.
        /// </summary>
        private void InitializeComponent()
        {
            this.barProgressTwo = new System.Windows.Forms.ProgressBar();
            this.lblStatusTwo = new System.Windows.Forms.Label();
            this.barProgressOne = new System.Windows.Forms.ProgressBar();
            this.lblStatusOne = new System.Windows.Forms.Label();
            this.lblMessage = new System.Windows.Forms.Label();
            this.SuspendLayout();

            this.barProgressTwo.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.barProgressTwo.Location = new System.Drawing.Point(17, 164);
            this.barProgressTwo.MarqueeAnimationSpeed = 20;
            this.barProgressTwo.Name = "barProgressTwo";
            this.barProgressTwo.Size = new System.Drawing.Size(745, 27);
            this.barProgressTwo.TabIndex = 145;

            this.lblStatusTwo.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblStatusTwo.ForeColor = System.Drawing.Color.Gray;
            this.lblStatusTwo.Location = new System.Drawing.Point(14, 144);
            this.lblStatusTwo.Name = "lblStatusTwo";
            this.lblStatusTwo.Size = new System.Drawing.Size(742, 18);
            this.lblStatusTwo.TabIndex = 144;
            this.lblStatusTwo.Text = "Status Two";
            this.lblStatusTwo.UseMnemonic = false;

            this.barProgressOne.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.barProgressOne.Location = new System.Drawing.Point(17, 88);
            this.barProgressOne.MarqueeAnimationSpeed = 20;
            this.barProgressOne.Name = "barProgressOne";
            this.barProgressOne.Size = new System.Drawing.Size(745, 27);
            this.barProgressOne.TabIndex = 143;

            this.lblStatusOne.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblStatusOne.ForeColor = System.Drawing.Color.Gray;
            this.lblStatusOne.Location = new System.Drawing.Point(14, 68);
            this.lblStatusOne.Name = "lblStatusOne";
            this.lblStatusOne.Size = new System.Drawing.Size(742, 18);
            this.lblStatusOne.TabIndex = 142;
            this.lblStatusOne.Text = "Status One";
            this.lblStatusOne.UseMnemonic = false;

            this.lblMessage.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMessage.ForeColor = System.Drawing.Color.FromArgb(22, 25, 30);
            this.lblMessage.Location = new System.Drawing.Point(14, 12);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(742, 38);
            this.lblMessage.TabIndex = 141;
            this.lblMessage.Text = "Message";
            this.lblMessage.UseMnemonic = false;

            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.barProgressTwo);
            this.Controls.Add(this.lblStatusTwo);
            this.Controls.Add(this.barProgressOne);
            this.Controls.Add(this.lblStatusOne);
            this.Controls.Add(this.lblMessage);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Name = "S50CAMigrationProgressPage";
            this.Size = new System.Drawing.Size(777, 354);
            this.ResumeLayout(false);
        }

        #endregion Private Methods
    }
}
