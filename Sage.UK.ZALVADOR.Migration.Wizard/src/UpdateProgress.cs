/*
 * Wraps one ProgressBar and Label so a worker thread can set the bar's maximum, advance or fill
 * the bar, and change the label text. PrepareControls must be called first. Each other method
 * moves its change onto the controls' UI thread with Invoke, which blocks the caller until the
 * change is applied. Every update sits inside an InvokeRequired check, so a call made on the UI
 * thread itself changes nothing.
 */
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Application = System.Windows.Forms.Application;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
	public class UpdateProgress : IUpdateProgress
	{
		private ProgressBar _progress;
		private Label _label;

		public string ResourceUtiltext { get; private set; }

		public void PrepareControls(ProgressBar progress,
			Label label)
		{
			_progress = progress;
			_label = label;
		}

		public void SetNumberOfSteps(int numberOfSteps)
		{
			if (_progress.InvokeRequired)
			{
				_progress.Invoke(new MethodInvoker(delegate
				{
					_progress.Maximum = numberOfSteps;
				}));
			}
		}

		public void IncrementProgress()
		{
			if (_progress.InvokeRequired)
			{
				// do increment on the UI thread
				_progress.Invoke(new MethodInvoker(delegate
				{
					// increment the progress
					_progress.Value += 1;
				}));
			}
		}

		public void SetProgress(int step)
		{
			if (_progress.InvokeRequired)
			{
				// set the progress on the UI thread
				_progress.Invoke(new MethodInvoker(delegate
				{

					// set the progress
					_progress.Value = step;
				}));
			}
		}

        public void FinishProgress(string completedMessage)
        {
            if (_progress.InvokeRequired)
            {
                _progress.Invoke(new MethodInvoker(delegate
                {
                    // fill the progress
                    _progress.Value = _progress.Maximum;
                }));
            }
            UpdateLabel(completedMessage);
        }

		public void UpdateLabel(string text)
		{
			if (_label.InvokeRequired)
			{
				// update the label on the UI thread
				_label.Invoke(new MethodInvoker(delegate
				{
					// The label shows the text returned by ResourceUtil.ReplaceString, and Refresh
					// repaints it at once.
					_label.Text = ResourceUtil.ReplaceString(text);
					_label.Refresh();
				}));
			}
		}
	}
}
