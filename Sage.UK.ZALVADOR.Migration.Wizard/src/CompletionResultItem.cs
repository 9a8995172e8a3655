/*
 * Shows one completion item as an icon and a blue label; clicking either one runs the item's
 * action, and hovering shows a hand cursor. The item's icon and text are applied on Load, and the
 * control is then sized to the label's right edge.
 */
using System;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public partial class CompletionResultItem : UserControl
    {
        public CompletionResultItem()
        {
            InitializeComponent();
        }

        public CompletionResultItem(ICompletionScreenItem item)
        {
            InitializeComponent();
            Item = item;
        }

        private ICompletionScreenItem Item { get; set; }

        private void CompletionResultItem_Load(object sender, EventArgs e)
        {
            DrawControl();
        }

        private void OnClick(object sender, EventArgs e)
        {
            // The parameterless constructor leaves Item null, so a control built that way ignores
            // clicks.
            if (Item == null)
                return;

            Item.Run();
        }

        private void DrawControl()
        {
            // Without an item, the designer's placeholder icon and text stay, but the control is
            // still resized.
            if (Item != null) {
                Image.Image = Item.Icon;
                ResultLabel.Text = Item.Text;
            }

            RepositionControls();
        }

        private void RepositionControls()
        {
            // The label auto-sizes, so its width follows the item text; the control ends 5 pixels
            // past the label's right edge.
            Width = ResultLabel.Left + ResultLabel.Width + 5;
            Height = 20;
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            // Set on every move over the label or image, because Cursor.Current can be reset
            // between events; leaving either one restores the default.
            if (Cursor.Current != Cursors.Hand)
                Cursor.Current = Cursors.Hand;
        }

        private void OnMouseLeave(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.Default;
        }
    }
}
