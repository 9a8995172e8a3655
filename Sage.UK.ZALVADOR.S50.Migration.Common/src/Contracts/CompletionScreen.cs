using System.Collections.Generic;
using System.Drawing;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common.Contracts
    {
    /// <summary>
    /// Completion screen a target plugin hands to the final page: header, body and the items
    /// (links) in the order they were added.
    /// </summary>
    public class CompletionScreen : ICompletionScreen
        {
        public string HeaderText { get; set; }

        public string BodyText { get; set; }

        public List<ICompletionScreenItem> CompletionItems { get; set; } = new List<ICompletionScreenItem>();

        public void AddScreenItem(ICompletionScreenItem screenItem)
            {
            CompletionItems.Add(screenItem);
            }

        /// <summary>
        /// Adds an item without a severity of its own; it is listed as information.
        /// </summary>
        public void AddScreenItem(Image icon, string text, ICompletionAction action)
            {
            AddScreenItem(icon, text, action, CompletionScreenItemSeverity.Info);
            }

        public void AddScreenItem(Image icon, string text, ICompletionAction action, CompletionScreenItemSeverity severity)
            {
            // The text may hold #Key# tokens; the final page shows it as given, so they are replaced here.
            AddScreenItem(new CompletionScreenItem { Icon = icon, Text = ResourceUtil.ReplaceString(text), Action = action, Severity = severity });
            }
        }
    }
