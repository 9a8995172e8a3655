/*
 * Lays a picture box over a date picker and paints its own flat border, background, chevron and
 * the picker's text on it, covering the picker's native look. The constructor creates and parents
 * the overlay, then wires picker and overlay events. Each picker event that can change focus,
 * value or visibility either invalidates the overlay or shows or hides it, so the next paint reads
 * the picker's current state. Clicking the overlay focuses the picker and sends Alt+Down to open
 * its calendar. Dispose only detaches the event handlers.
 */
#region

using System;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Same layered drawing as the combo overlay, here applied to a date picker.
    /// </summary>
    internal class UIDateTimePickerOverlayHandler : UIControOverlayHandlerBase, IDisposable
    {
        /// <summary>
        /// Set once at construction; the overlay is created once in CreateOverlay, and every
        /// handler reads both fields.
        /// </summary>
        private readonly DateTimePicker _picker;
        private PictureBox _overlay;

        public UIDateTimePickerOverlayHandler(DateTimePicker picker)
        {
            _picker = picker;
            CreateOverlay();
            HookUpEventHandlers();
        }

        public override void Refresh()
        {
            _overlay.Invalidate();
        }

        private void CreateOverlay()
        {
            // Uses the same geometry as the combo overlay: 2 pixels wider and 2 pixels further
            // left, so the border drawn at x=2 meets the picker's left edge.
            _overlay = new PictureBox
                       {
                           Size = new Size(_picker.Width + 2, _picker.Height),
                           Location = new Point(_picker.Left - 2, _picker.Top),
                           Visible = true
                       };
            // The picker must already be parented before the handler is built.
            _picker.Parent.Controls.Add(_overlay);
            _overlay.BringToFront();
        }

        private void HookUpEventHandlers()
        {
            _picker.Enter += OnPickerEnter;
            _picker.LostFocus += OnPickerLostFocus;
            _picker.MouseDown += OnPickerMouseDown;
            _picker.VisibleChanged += OnPickerVisibilityChanged;
            _picker.ValueChanged += OnPickerValueChanged;
            _overlay.Click += OnOverlayClick;
            _overlay.Paint += OnOverlayPaint;
        }

        /// <summary>
        /// Removes exactly the handlers added in HookUpEventHandlers, so a subscription added there
        /// must also be removed here.
        /// </summary>
        private void UnHookEventHandlers()
        {
            _picker.Enter -= OnPickerEnter;
            _picker.LostFocus -= OnPickerLostFocus;
            _picker.MouseDown -= OnPickerMouseDown;
            _picker.VisibleChanged -= OnPickerVisibilityChanged;
            _picker.ValueChanged -= OnPickerValueChanged;
            _overlay.Click -= OnOverlayClick;
            _overlay.Paint -= OnOverlayPaint;
        }

        private void OnPickerVisibilityChanged(object sender, EventArgs e)
        {
            _overlay.Visible = _picker.Visible;
        }

        private void OnPickerDropDownClosed(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnPickerMouseDown(object sender, MouseEventArgs e)
        {
            // Focusing before invalidating makes Focused true at the next paint, so the overlay
            // switches to the gray fill and dark text.
            _picker.Focus();
            _overlay.Invalidate();
        }

        /// <summary>
        /// The picker's text is drawn with the same focus-dependent colours as the combo overlay.
        /// </summary>
        private void OnOverlayPaint(object sender, PaintEventArgs e)
        {
            if (!_picker.Visible) return;

            Color grayBorder = Color.FromArgb(255, 128, 128, 128);
            using (Pen borderPen = new Pen(grayBorder, 1))
            {
                // For a picker 100 wide and 21 high, the rectangle spans x 2 to 101 and y 1 to 20,
                // which fits inside the 102-pixel-wide overlay.
                e.Graphics.DrawRectangle(borderPen, new Rectangle(2, 1, (_picker.Width - 1), (_picker.Height - 2)));
            }

            Brush background = new SolidBrush(Color.FromArgb(255, 255, 255, 255));
            if (_picker.Focused)
            {
                background = new SolidBrush(Color.FromArgb(255, 230, 230, 230));
            }
            e.Graphics.FillRectangle(background,
                new Rectangle(4, 3, (_picker.Width - 4), (_picker.Height - 5)));
            background.Dispose();

            // Draw down arrow
            int arrowX = _picker.Width - 15;
            // For width 100 and height 21, arrowX is 85 and arrowY is 11, so the two strokes start
            // at (94,8) and (82,8) and meet at (88,14).
            int arrowY = 1 + _picker.Height / 2;

            using (Pen arrowPen = new Pen(grayBorder, 2))
            {
                arrowPen.StartCap = System.Drawing.Drawing2D.LineCap.Round;
                arrowPen.EndCap = System.Drawing.Drawing2D.LineCap.Round;
                e.Graphics.DrawLine(arrowPen, arrowX + 9, arrowY - 3, arrowX + 3, arrowY + 3);
                e.Graphics.DrawLine(arrowPen, arrowX - 3, arrowY - 3, arrowX + 3, arrowY + 3);
            }

            // Get text to draw
            Color textColour = grayBorder;
            if (_picker.Focused)
            {
                textColour = Color.FromArgb(255, 40, 40, 40);
            }

            // WordEllipsis trims text that does not fit the rectangle, which starts at x=3 and
            // spans nearly the whole overlay.
            TextRenderer.DrawText(e.Graphics, _picker.Text, _picker.Font,
                new Rectangle(3, 4, _overlay.Width - 1, _overlay.Height - 1), textColour, TextFormatFlags.WordEllipsis);
        }

        private void OnOverlayClick(object sender, EventArgs e)
        {
            // Alt+Down is sent to open the calendar. The picker must hold focus first, or the keys
            // go to another control.
            _picker.Focus();
            // Refresh repaints at once instead of queueing, so the focused look is already drawn
            // before the calendar opens.
            _overlay.Refresh();
            _picker.Select();
            // SendKeys.Send needs a running message loop, and the keys go to whichever control has
            // focus at that moment.
            SendKeys.Send("%{DOWN}");
        }

        /// <summary>
        /// A new value changes the picker's text, so the overlay must repaint to show it.
        /// </summary>
        private void OnPickerValueChanged(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnPickerEnter(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnPickerLostFocus(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        public void Dispose()
        {
            UnHookEventHandlers();
        }
    }
}
