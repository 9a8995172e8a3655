/*
 * Lists the completion items of one severity under a title and an icon. It stacks one
 * CompletionResultItem for each matching item and sizes itself to fit. The rows are built once in
 * the constructor, so later changes to the passed list are not shown.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class CompletionResultGroupBox : UserControl
    {
        public CompletionResultGroupBox(string groupTitle, List<ICompletionScreenItem> items, CompletionScreenItemSeverity severityFilter, Image icon)
        {
            InitializeComponent();
            GroupTitle.Text = groupTitle;
            Items = items;
            SeverityFilter = severityFilter;
            RefreshControl();
            Image.Image = icon;
        }

        private List<ICompletionScreenItem> Items { get; }

        private CompletionScreenItemSeverity SeverityFilter { get; set; }

        private IEnumerable<IGenericMapper> Mappers { get; set; }

        private void RefreshControl()
        {
            // Aggregate passes the next free top through AddNewStatusItem, starting at 25 below
            // the title; three matching items sit at 25, 50 and 75, and the result is 100.
            var lastItemTopCoordinate = Items
            .Where(IncludeItem)
            .Aggregate(25, AddNewStatusItem);

            SetControlHeight(lastItemTopCoordinate);
        }

        private void SetControlHeight(int lastItemTopCoordinate)
        {
            // With the result of 100 from three items, the control becomes 110 pixels high.
            Height = Controls.Count == 0 ? 
                0 
                : lastItemTopCoordinate + 10;
        }

        private int AddNewStatusItem(int top, ICompletionScreenItem item)
        {
            // Each row is indented 17 pixels and advances the next top by 25.
            var newResultItem = new CompletionResultItem(item)
            {
                Top = top,
                Left = 17
            };

            Controls.Add(newResultItem);
            top += 25;
            return top;
        }

        private bool IncludeItem(ICompletionScreenItem item)
        {
            return (item.Severity == SeverityFilter);
        }
    }
}
