/*
 * Draws a one-pixel border in a chosen color over a text box's own painting. Setting BorderColor
 * invalidates the control, and WndProc redraws the border after the base control finishes each
 * paint message.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Single-line text box whose one-pixel border is drawn in BorderColor (red marks a value in error).
    /// </summary>
    public class ColorfulBorderTextBox : TextBox
    {
        private const int WM_PAINT = 0x000F;
        private const int WM_NCPAINT = 0x0085;

        private Color _borderColor = Color.Black;

        public ColorfulBorderTextBox()
        {
            BorderStyle = BorderStyle.FixedSingle;
        }

        public Color BorderColor
        {
            get { return _borderColor; }
            set
            {
                _borderColor = value;
                Invalidate();
            }
        }

        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);

            // Drawing after base.WndProc puts the rectangle on top of what Windows painted; the
            // handle check keeps Handle from creating a window.
            if ((m.Msg == WM_PAINT || m.Msg == WM_NCPAINT) && IsHandleCreated)
            {
                using (var graphics = Graphics.FromHwnd(Handle))
                using (var pen = new Pen(_borderColor))
                {
                    // DrawRectangle's outline reaches one pixel past its width, so a
                    // 100-pixel-wide box is drawn from 0 to 99.
                    graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
                }
            }
        }
    }
}
