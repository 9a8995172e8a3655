/*
 * Like CompletionResultGroupBox, lists the completion items of one severity, but heads the list
 * with a message toast whose type follows the severity. Rows start at 36 to clear the toast and
 * are indented 25. OnPaint keeps the toast stretched across the control.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class CompletionResultToastedGroupBox : UserControl
    {
        public CompletionResultToastedGroupBox(string groupTitle, List<ICompletionScreenItem> items, CompletionScreenItemSeverity severityFilter)
        {
            InitializeComponent();
            Items = items;
            SeverityFilter = severityFilter;
            messageToast.Message = groupTitle;
            // The toast is hidden in the designer and shown only here, once it has the group
            // title.
            messageToast.Visible = true;
            messageToast.InfoType = ToastTypeFromSeverity(severityFilter);
            RefreshControl();
        }

        private List<ICompletionScreenItem> Items { get; }

        private CompletionScreenItemSeverity SeverityFilter { get; set; }

        private IEnumerable<IGenericMapper> Mappers { get; set; }

        private void RefreshControl()
        {
            // Two matching items land at 36 and 61; Aggregate returns 86, and SetControlHeight
            // makes the control 96 high.
            var lastItemTopCoordinate = Items
                .Where(IncludeItem)
                .Aggregate(36, AddNewStatusItem);

            SetControlHeight(lastItemTopCoordinate);
        }

        private void SetControlHeight(int lastItemTopCoordinate)
        {
            Height = Controls.Count == 0 ?
                0
                : lastItemTopCoordinate + 10;
        }

        private int AddNewStatusItem(int top, ICompletionScreenItem item)
        {
            var newResultItem = new CompletionResultItem(item) {
                Top = top,
                Left = 25
            };

            Controls.Add(newResultItem);
            top += 25;
            return top;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            // Reapplied on every paint, so the toast follows the control's current width minus 4
            // pixels.
            messageToast.Top = 1;
            messageToast.Width = Width - 4;
        }

        private bool IncludeItem(ICompletionScreenItem item)
        {
            return (item.Severity == SeverityFilter);
        }

        private MessageType ToastTypeFromSeverity(CompletionScreenItemSeverity severity)
        {
            // Any severity without its own case gets an Info toast.
            switch (severity) {
                case CompletionScreenItemSeverity.Error:
                    return MessageType.Error;
                case CompletionScreenItemSeverity.Info:
                    return MessageType.Info;
                case CompletionScreenItemSeverity.Warning:
                    return MessageType.Warning;
                default:
                    return MessageType.Info;
            }
        }
    }
}
