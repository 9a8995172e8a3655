/*
 * Runs a strategy's sequence of named actions on a pool thread while a message label, two bars and
 * their status labels show progress. OnPageBegin resets the display, creates a fresh cancellation
 * source and starts Start without waiting. Start hands the controls to the strategy, lets it
 * prepare its tasks with the plugin manager, handler and source, then awaits PerformTasks. A
 * confirmed Stop requests cancellation, which is seen between tasks. Any exception sends the
 * wizard back a page; success moves it on.
 */
namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Threading;
    using System.Windows.Forms;
    using System.Collections.Generic;

    using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
    using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
    using System.Threading.Tasks;

    /// <summary>
    /// Provides the two bar progress page stuff....
    /// </summary>
    public class TwoBarProgressPage : MigrationPage
    {
        /// <summary>
        /// Recreated on every OnPageBegin, because Start disposes it once the tasks end and a
        /// cancelled source stays cancelled.
        /// </summary>
        private CancellationTokenSource CancellationToken;
        private IContainer components;
        private Label lblMessage;
        private Label lblStatusOne;
        private ProgressBar barProgressOne;
        private Label lblStatusTwo;
        private ProgressBar barProgressTwo;
        private Button btnCancel;
       
        /// <summary>
        /// Sets neither a strategy nor a cancellation source; OnPageBegin creates the source before
        /// Start runs.
        /// </summary>
        public TwoBarProgressPage()
        {
            InitializeComponent();
            Clear();
        }

        public TwoBarProgressPage(IDoubleBarProgressStrategy strategy)
        {
            InitializeComponent();

            // The page stays out of the history and its wizard buttons are disabled, so it is left
            // only through GoNext or GoBack in Start.
            IncludeInHistory = false;
            DisableAllButtons();

            CancellationToken = new CancellationTokenSource();
            ProgressStrategy = strategy;

            Clear();
        }

        /// <summary>
        /// Supplies the progress updaters, the task list and the caption of the cancel prompt.
        /// </summary>
        private IDoubleBarProgressStrategy ProgressStrategy;

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Cancels only after the user confirms. The button is disabled to stop repeat
            // requests. Exceptions are ignored because the source may already have been disposed
            // by the end of Start.
            if (MessageBox.Show(ResourceUtil.GetString("#ProgressPage_Cancel#"), this.ProgressStrategy.ProcessCaption, MessageBoxButtons.YesNo) == DialogResult.Yes)
            {
                try
                {
                    this.btnCancel.Enabled = false;
                    this.CancellationToken.Cancel();
                }
                catch(Exception)
                {
                }
            }
        }

        public override void OnPageBegin()
        {
            Clear();
            CancellationToken = new CancellationTokenSource();
            // Re-enabled because a previous cancel left the button disabled.
            btnCancel.Enabled = true;
            
            Start();
        }

        private void Clear()
        {
            // Both bars go back to 0 of 100 on every start, so a Maximum changed by the strategy
            // in an earlier run does not carry over.
            barProgressOne.Value = 0;
            barProgressOne.Maximum = 100;
            barProgressTwo.Value = 0;
            barProgressTwo.Maximum = 100;
            lblMessage.Text = string.Empty;
            lblStatusOne.Text = string.Empty;
            lblStatusTwo.Text = string.Empty;
        }

        /// <summary>
        /// Not awaited by OnPageBegin. Any exception, including cancellation, leads back a page;
        /// success leads on.
        /// </summary>
        private async void Start()
        {
            bool errored = false;

            try
            {
                // The strategy gets the controls first, then the plugin manager, handler and
                // current source, before it is asked for its tasks.
                this.ProgressStrategy.PrepareUpdaters(barProgressOne, lblStatusOne, barProgressTwo, lblStatusTwo);
                this.ProgressStrategy.PrepareTasks(PluginManager, Handler, CancellationToken);

                // Each pair's key is the text shown while it runs and its value is the work
                // itself.
                await this.PerformTasks(this.ProgressStrategy.LoadTasks());
            }
            catch (Exception)
            {
                errored = true;
            }
            finally
            {
                // Disposed before navigating away; btnCancel_Click tolerates a disposed source.
                this.CancellationToken.Dispose();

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

        private async System.Threading.Tasks.Task PerformTasks(IEnumerable<KeyValuePair<string, Action>> tasks)
        {
            // Covers the parameterless constructor, which creates no source.
            if (this.CancellationToken == null)
            {
                this.CancellationToken = new CancellationTokenSource();
            }

            // Created on the UI thread, so Report callbacks run there.
            Progress<string> progressReport = new Progress<string>(value =>
            {
                // Runs on the UI thread, because the Progress instance posts to the context it was
                // created on.
                this.lblMessage.Text = value;
            });

            IProgress<string> progress = progressReport;

            // The token is also passed to Task.Run, so a cancel requested before the pool thread
            // starts cancels the run without executing any task, and the await throws.
            System.Threading.CancellationToken token = this.CancellationToken.Token;

            // Tasks run one after another on a pool thread. Cancellation is checked only after
            // each task completes; a running task is not interrupted here.
            await Task.Run(() =>
            {
                // Example: with three tasks and Stop confirmed during the second, the second still
                // finishes, the check after it throws, the third never runs and the page goes
                // back.
                foreach (var task in tasks)
                {
                    if (this.lblMessage.InvokeRequired)
                    {
                        // Invoke sets the label before the task starts. The Report below arrives
                        // later but carries the same text.
                        this.lblMessage.Invoke((MethodInvoker)(() =>
                        {
                            this.lblMessage.Text = task.Key;
                        }));
                    }

                    progress.Report(task.Key);
                    // An exception thrown here faults the run, skips the remaining tasks and sends
                    // Start down its error path.
                    task.Value();

                    if (token.IsCancellationRequested)
                    {
                        // Faults the awaited task so Start takes the error path and goes back.
                        throw new OperationCanceledException();
                    }
                }
            }, token);
        }

        #region Component Designer generated code

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            lblMessage = new Label();
            lblStatusOne = new Label();
            barProgressOne = new ProgressBar();
            lblStatusTwo = new Label();
            barProgressTwo = new ProgressBar();
            btnCancel = new Button();
            SuspendLayout();
            // 
            // lblMessage
            // 
            lblMessage.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblMessage.ForeColor = Color.FromArgb(22, 25, 30);
            lblMessage.Location = new Point(14, 12);
            lblMessage.Name = "lblMessage";
            lblMessage.Size = new Size(742, 38);
            lblMessage.TabIndex = 136;
            lblMessage.Text = "Message";
            lblMessage.UseMnemonic = false;
            // 
            // lblStatusOne
            // 
            lblStatusOne.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblStatusOne.ForeColor = Color.Gray;
            lblStatusOne.Location = new Point(14, 68);
            lblStatusOne.Name = "lblStatusOne";
            lblStatusOne.Size = new Size(742, 18);
            lblStatusOne.TabIndex = 137;
            lblStatusOne.Text = "Status One";
            lblStatusOne.UseMnemonic = false;
            // 
            // barProgressOne
            // 
            barProgressOne.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            barProgressOne.Location = new Point(17, 88);
            barProgressOne.MarqueeAnimationSpeed = 20;
            barProgressOne.Name = "barProgressOne";
            barProgressOne.Size = new Size(745, 27);
            barProgressOne.TabIndex = 138;
            // 
            // lblStatusTwo
            // 
            lblStatusTwo.Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblStatusTwo.ForeColor = Color.Gray;
            lblStatusTwo.Location = new Point(14, 144);
            lblStatusTwo.Name = "lblStatusTwo";
            lblStatusTwo.Size = new Size(742, 18);
            lblStatusTwo.TabIndex = 139;
            lblStatusTwo.Text = "Status Two";
            lblStatusTwo.UseMnemonic = false;
            // 
            // barProgressTwo
            // 
            barProgressTwo.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            barProgressTwo.Location = new Point(17, 164);
            barProgressTwo.MarqueeAnimationSpeed = 20;
            barProgressTwo.Name = "barProgressTwo";
            barProgressTwo.Size = new Size(745, 27);
            barProgressTwo.TabIndex = 140;
            // 
            // btnCancel
            // 
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnCancel.BackColor = SystemColors.Control;
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.FlatStyle = FlatStyle.Flat;
            btnCancel.Font = new Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, 0);
            btnCancel.ForeColor = Color.FromArgb(22, 25, 30);
            btnCancel.Location = new Point(687, 310);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new Size(75, 23);
            btnCancel.TabIndex = 141;
            btnCancel.Text = "#Button_Stop#";
            btnCancel.UseVisualStyleBackColor = false;
            btnCancel.Visible = true;
            btnCancel.Click += new EventHandler(btnCancel_Click);
            // 
            // TwoBarProgressPage
            // 
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            Controls.Add(btnCancel);
            Controls.Add(barProgressTwo);
            Controls.Add(lblStatusTwo);
            Controls.Add(barProgressOne);
            Controls.Add(lblStatusOne);
            Controls.Add(lblMessage);
            Font = new Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, 0);
            Name = "TwoBarProgressPage";
            ResumeLayout(false);
        }

        #endregion
    }
}
