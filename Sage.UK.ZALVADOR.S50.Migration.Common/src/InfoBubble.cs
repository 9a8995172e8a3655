/*
 * Shows a fixed information icon that displays ToolTipText as a tool tip on hover. The control
 * owns its ToolTip and disposes of it along with itself.
 */
using System.Windows.Forms;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Small information icon that shows ToolTipText while the mouse rests on it.
    /// </summary>
    public class InfoBubble : PictureBox
    {
        private readonly ToolTip _toolTip = new ToolTip();
        private string _toolTipText;

        public InfoBubble()
        {
            Image = Properties.Resources.icon_infoBubble;
            SizeMode = PictureBoxSizeMode.CenterImage;
        }

        public string ToolTipText
        {
            get { return _toolTipText; }
            set
            {
                _toolTipText = value;
                // The text is registered with the ToolTip at once, so a new value takes effect
                // immediately.
                _toolTip.SetToolTip(this, value);
            }
        }

        protected override void Dispose(bool disposing)
        {
            // The ToolTip is not in Controls, so it has to be disposed here explicitly.
            if (disposing) _toolTip.Dispose();
            base.Dispose(disposing);
        }
    }
}
