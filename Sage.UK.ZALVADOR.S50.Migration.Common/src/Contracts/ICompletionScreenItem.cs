using System.Drawing;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Special completion screen item allowing graphics and images
    /// </summary>
    public interface ICompletionScreenItem
        {
        /// <summary>
        /// Run is called when the user activates the item.
        /// </summary>
        string Text { get; set; }
        Image Icon { get; set; }
        CompletionScreenItemSeverity Severity { get; set; }
        ICompletionAction Action { get; set; }
        void Run();
        }
    }
