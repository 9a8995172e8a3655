using System.Drawing;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// One completion screen item: icon, text and severity, with the action run when the user
    /// activates it.
    /// </summary>
    public class CompletionScreenItem : ICompletionScreenItem
        {
        public string Text { get; set; }

        public Image Icon { get; set; }

        public CompletionScreenItemSeverity Severity { get; set; }

        public ICompletionAction Action { get; set; }

        public void Run()
            {
            Action?.Run();
            }
        }
    }
