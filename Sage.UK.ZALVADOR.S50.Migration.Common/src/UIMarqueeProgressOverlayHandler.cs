/*
 * Replaces a progress bar's look with a row of green squares whose dark spot steps along every 100
 * milliseconds, drawn on a picture box laid over the bar. Each timer tick recomputes how many
 * squares fit, advances the position modulo that count and repaints. Paint colours each square
 * from that position. The bar must already have a parent when the handler is built. Dispose
 * detaches the handlers and disposes the timer.
 */
#region

using System;
using System.Drawing;
using System.Timers;
using System.Windows.Forms;
using Timer = System.Timers.Timer;
using Panel = System.Windows.Forms.Panel;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class UIMarqueeProgressOverlayHandler : UIControOverlayHandlerBase, IDisposable
    {
        private readonly ProgressBar _progress;
        private PictureBox _overlay;
        private Color lightHue = Color.FromArgb(255, 185, 244, 189);
        private Color mediumHue = Color.FromArgb(255, 103, 211, 127);
        private Color darkHue = Color.FromArgb(255, 07, 131, 40);
        private Timer _progressTimer;
        private int _progressMarqueePosition;
        private int _modulus;

        public UIMarqueeProgressOverlayHandler(ProgressBar progress)
        {
            _progress = progress;
            CreateOverlay();
            HookUpEventHandlers();
        }

        public override void Refresh()
        {
            _overlay.Invalidate();
        }

        private void CreateOverlay()
        {
            _overlay = new PictureBox
                       {
                           Size = new Size(_progress.Width + 2, _progress.Height),
                           Location = new Point(_progress.Left - 2, _progress.Top),
                           Visible = true
                       };
            _progress.Parent.Controls.Add(_overlay);
            _overlay.BringToFront();
            // A System.Timers.Timer raises Elapsed on a thread-pool thread unless it is given a
            // synchronizing object, so the overlay marshals each tick onto the UI thread.
            _progressTimer = new Timer(100);
            _progressTimer.SynchronizingObject = _overlay;
            _progressTimer.Elapsed += OnTimer;
            _progressTimer.Enabled = true;
        }

        private void HookUpEventHandlers()
        {
            _progress.Resize += OnResize;
            _progress.VisibleChanged += OnProgressVisibilityChanged;
            _overlay.Paint += OnOverlayPaint;
        }


        private void UnHookEventHandlers()
        {
            _progress.Resize -= OnResize;
            _progress.VisibleChanged -= OnProgressVisibilityChanged;
            _overlay.Paint -= OnOverlayPaint;
        }

        private void OnProgressVisibilityChanged(object sender, EventArgs e)
        {
            _overlay.Visible = _progress.Visible;
        }


        private void OnOverlayPaint(object sender, PaintEventArgs e)
        {
            if (!_progress.Visible) return;
            // _modulus stays 0 until the first tick, so nothing is drawn before then.
            for (int i = 0; i < _modulus; i++)
            {
                DrawProgressSquare(e, GetHue(i), i, 0, 20);
            }
        }

        private Color GetHue(int position)
        {
            // The square at the current position is dark and the one just behind it medium; at
            // position 0 the trailing index is -1, so only the dark square shows.
            if (position == _progressMarqueePosition - 1)
                return mediumHue;
            if (position == _progressMarqueePosition)
                return darkHue;
            return lightHue;
        }

        private void OnTimer(object sender, ElapsedEventArgs e)
        {
            // A 230-wide overlay gives 10 squares, so the position cycles 0 to 9 and the squares
            // sit at x = 0, 25, up to 225.
            _modulus = _overlay.Width/23;
            _progressMarqueePosition += 1;
            _progressMarqueePosition %= _modulus;
            Refresh();
        }

        private void DrawProgressSquare(PaintEventArgs e, Color colour,
            int left, int top, int size)
        {
            using (Brush tint = new SolidBrush(colour))
            {
                // Each 20-pixel square is centred vertically; on a 24-high overlay its top is (24
                // - 20) / 2 = 2.
                e.Graphics.FillRectangle(tint,
                    new Rectangle(left*25, top + (_overlay.Height - size)/2, size, size));
            }
        }

        private void OnResize(object sender, EventArgs e)
        {
            // On each resize of the bar, the overlay is centred in its parent using the overlay's
            // own size, which is not changed here.
            _overlay.Left = (_overlay.Parent.Width - _overlay.Width)/2;
            _overlay.Top = (_overlay.Parent.Height - _overlay.Height)/2;
            Refresh();
        }

        public void Dispose()
        {
            UnHookEventHandlers();
            // Disposing the timer stops further ticks from repainting.
            _progressTimer.Dispose();
        }
    }
}
