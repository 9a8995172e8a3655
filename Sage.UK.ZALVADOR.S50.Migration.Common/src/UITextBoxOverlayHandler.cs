/*
 * Gives a text box a gray frame by removing its own border and moving it into a new panel that
 * paints the frame. The panel goes into the text box's old parent, 3 pixels left and 2 up, 6
 * pixels wider and a fixed 25 high. The text box then sits at (4, 5) inside the panel. Visibility
 * changes and Refresh only invalidate the panel.
 */
#region

using System;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    internal class UITextBoxOverlayHandler : UIControOverlayHandlerBase, IDisposable
    {
        private readonly TextBox _textbox;
        private Panel _container;

        public UITextBoxOverlayHandler(TextBox textbox)
        {
            _textbox = textbox;
            // The native border is removed so only the panel's frame shows.
            _textbox.BorderStyle = BorderStyle.None;
            CreateContainer();
            HookUpEventHandlers();
        }

        public override void Refresh()
        {
            _container.Invalidate();
        }

        private void CreateContainer()
        {
            _container = new Panel
                       {
                           Size = new Size(_textbox.Width + 6, 25),
                           Location = new Point(_textbox.Left - 3, _textbox.Top - 2),
                           Visible = true
                       };
            _textbox.Parent.Controls.Add(_container);
            // Adding the text box to the panel moves it out of its original parent, so its
            // location becomes relative to the panel and is reset next.
            _container.Controls.Add(_textbox);
            _textbox.Location = new Point(4, 5);
            _container.BringToFront();
        }

        private void HookUpEventHandlers()
        {
            _container.Paint += OnContainerPaint;
            _textbox.VisibleChanged += OnVisibilityChanged;
        }

        private void UnHookEventHandlers()
        {
            _container.Paint -= OnContainerPaint;
            _textbox.VisibleChanged -= OnVisibilityChanged;
        }

        private void OnVisibilityChanged(object sender, EventArgs e)
        {
            Refresh();
        }

        private void OnContainerPaint(object sender, PaintEventArgs e)
        {
            if (!_textbox.Visible) return;
            Color grayBorder = Color.FromArgb(255, 128, 128, 128);

            using (Pen borderPen = new Pen(grayBorder, 1))
            {
                // Width and height are reduced by 1 so the right and bottom lines of the 1-pixel
                // pen fall inside the panel.
                e.Graphics.DrawRectangle(borderPen, new Rectangle(0, 0, (_container.Width - 1), (_container.Height - 1)));
            }

            // Each frame paint also asks the text box to repaint.
            _textbox.Invalidate();
        }

        public void Dispose()
        {
            UnHookEventHandlers();
        }
    }
}
