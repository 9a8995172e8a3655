/*
 * Gives a combo box a flat look by laying a picture box over it and painting a border, a
 * background, an arrow and the combo's current text on that box. The combo must already have a
 * parent when the handler is built, since the overlay is added to that parent's controls and
 * brought to the front. Combo events such as focus, mouse down, dropdown close and committed
 * selection only invalidate the overlay, so it repaints from the combo's current state. A click on
 * the overlay moves focus to the combo and opens its list.
 */
#region

using System;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    internal class UIComboBoxOverlayHandler : UIControOverlayHandlerBase, IDisposable
    {
        private ComboBox _combo;
        private PictureBox _overlay;

        public UIComboBoxOverlayHandler(ComboBox combobox)
        {
            _combo = combobox;
            CreateOverlay();
            HookUpEventHandlers();
        }

        public override void Refresh()
        {
            _overlay.Invalidate();
        }

        private void CreateOverlay()
        {
            // The overlay starts 2 pixels left of the combo and is 2 pixels wider, so its right
            // edge lines up with the combo's right edge.
            _overlay = new PictureBox
                       {
                           Size = new Size(_combo.Width + 2, _combo.Height),
                           Location = new Point(_combo.Left - 2, _combo.Top),
                           Visible = true
                       };
            _combo.Parent.Controls.Add(_overlay);
            _overlay.BringToFront();
        }

        private void HookUpEventHandlers()
        {
            _combo.Enter += OnComboEnter;
            _combo.LostFocus += OnComboLostFocus;
            _combo.MouseDown += OnComboMouseDown;
            _combo.DropDownClosed += OnComboDropDownClosed;
            _combo.VisibleChanged += OnComboVisibilityChanged;
            _combo.SelectionChangeCommitted += OnComboSelectionChangeCommitted;
            _overlay.Click += OnOverlayClick;
            _overlay.Paint += OnOverlayPaint;
        }

        private void UnHookEventHandlers()
        {
            _combo.Enter -= OnComboEnter;
            _combo.LostFocus -= OnComboLostFocus;
            _combo.MouseDown -= OnComboMouseDown;
            _combo.DropDownClosed -= OnComboDropDownClosed;
            _combo.VisibleChanged -= OnComboVisibilityChanged;
            _combo.SelectionChangeCommitted -= OnComboSelectionChangeCommitted;
            _overlay.Click -= OnOverlayClick;
            _overlay.Paint -= OnOverlayPaint;
        }

        private void OnComboVisibilityChanged(object sender, EventArgs e)
        {
            // Mirrors the combo's visibility onto the overlay, so a hidden combo leaves no painted
            // box behind.
            _overlay.Visible = _combo.Visible;
        }

        private void OnComboDropDownClosed(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnComboMouseDown(object sender, MouseEventArgs e)
        {
            // Focus is set before invalidating so the repaint picks up the focused state and its
            // colours.
            _combo.Focus();
            _overlay.Invalidate();
        }

        private void OnOverlayPaint(object sender, PaintEventArgs e)
        {
            if (!_combo.Visible) return;
            Color grayBorder = Color.FromArgb(255, 128, 128, 128);
            using (Pen borderPen = new Pen(grayBorder, 1))
            {
                // The border is inset 2 pixels on the left, matching the extra width given to the
                // overlay, so it frames the combo's own area.
                e.Graphics.DrawRectangle(borderPen, new Rectangle(2, 1, (_combo.Width - 1), (_combo.Height - 2)));
            }
            Brush background = new System.Drawing.SolidBrush(Color.FromArgb(255, 255, 255, 255));
            // A focused combo gets a light gray fill instead of white, and the text drawn below
            // darkens under the same condition.
            if (_combo.Focused)
            {
                background = new System.Drawing.SolidBrush(Color.FromArgb(255, 230, 230, 230));
            }
            e.Graphics.FillRectangle(background,
                new Rectangle(4, 3, (_combo.Width - 4), (_combo.Height - 5)));
            background.Dispose();
            // Draw down arrow
            int arrowX = _combo.Width - 15;
            // For a combo 100 wide and 21 high, arrowX is 85 and arrowY is 11, so the two strokes
            // run from (94, 8) and (82, 8) down to a tip at (88, 14), forming a V.
            int arrowY = 1 + _combo.Height / 2;

            using (Pen arrowPen = new Pen(grayBorder, 2))
            {
                arrowPen.StartCap = System.Drawing.Drawing2D.LineCap.Round;
                arrowPen.EndCap = System.Drawing.Drawing2D.LineCap.Round;
                e.Graphics.DrawLine(arrowPen, arrowX + 9, arrowY - 3, arrowX + 3, arrowY + 3);
                e.Graphics.DrawLine(arrowPen, arrowX - 3, arrowY - 3, arrowX + 3, arrowY + 3);
            }

       
             // Get text to draw
             Color textColour = grayBorder;
             if (_combo.Focused)
             {
                 textColour = Color.FromArgb(255, 40, 40, 40);
             } 
            
            // The text is read from the combo's Text, so the overlay shows whatever the combo
            // currently displays; WordEllipsis trims text too long for the overlay width.
            TextRenderer.DrawText(e.Graphics, _combo.Text, _combo.Font,
                new Rectangle(3, 4, _overlay.Width - 1, _overlay.Height - 1), textColour, TextFormatFlags.WordEllipsis);

            

        }

        private void OnOverlayClick(object sender, EventArgs e)
        {
            // Clicks are ignored while the combo is hidden.
            if (!_combo.Visible) return;
            _combo.Focus();
            // Refresh paints at once, so the focused look appears before the list opens.
            _overlay.Refresh();
            // The overlay covers the combo and receives the click itself, so the combo's list is
            // opened here.
            _combo.DroppedDown = true;
        }

        private void OnComboSelectionChangeCommitted(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnComboEnter(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        private void OnComboLostFocus(object sender, EventArgs e)
        {
            _overlay.Invalidate();
        }

        public void Dispose()
        {
            // Detaches every handler attached in HookUpEventHandlers, on both the combo and the
            // overlay.
            UnHookEventHandlers();
        }
    }
}
