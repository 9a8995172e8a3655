using System.Collections.Generic;
using System.Drawing;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
{
    /// <summary>
    /// Completion screen to show when plugin has completed
    /// </summary>
    public interface ICompletionScreen
    {
        /// <summary>Heading for completion screen</summary>
        string HeaderText { get; set; }
        /// <summary>Requested message to appear on completion screen</summary>
        string BodyText { get; set; }
        /// <summary>Collection of completion screen items</summary>
        List<ICompletionScreenItem> CompletionItems { get; set; }
        /// <summary>
        /// Add an item via an <see cref="ICompletionScreenItem"/>-derived object
        /// </summary>
        /// <param name="screenItem">A <see cref="ICompletionScreenItem"/>-derived object</param>
        void AddScreenItem(ICompletionScreenItem screenItem);
        /// <summary>
        /// Add a screen item with specific icon displaying how it was successful/was migrated/exported
        /// </summary>
        /// <param name="icon">Graphic to use with item</param>
        /// <param name="text">Message for icon being used</param>
        /// <param name="action">Action to take when item double-clicked</param>
        /// <param name="severity">Severity level</param>
        void AddScreenItem(Image icon, string text, ICompletionAction action, CompletionScreenItemSeverity severity);
    }
}
