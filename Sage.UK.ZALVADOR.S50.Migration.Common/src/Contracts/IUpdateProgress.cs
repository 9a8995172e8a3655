/*
 * Lets code drive a WinForms ProgressBar and Label, handed over through PrepareControls, using a
 * step total, single or absolute progress updates, label text changes and a completion message.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// An Interface to the Exe Progress form
    /// </summary>
    public interface IUpdateProgress
    {
        void PrepareControls(ProgressBar progress, Label label);
        void SetNumberOfSteps(int numberOfSteps);
        void IncrementProgress();
        void SetProgress(int steps);
        void FinishProgress(string completedMessage);
        void UpdateLabel(string text);
    }
}
