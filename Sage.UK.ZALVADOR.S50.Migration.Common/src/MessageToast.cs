using System.Drawing;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// A coloured strip with an icon and a message; InfoType picks the icon and colour. #Key#
    /// tokens in the message are replaced when it is set.
    /// </summary>
    public class MessageToast : UserControl
    {
        private readonly PictureBox _icon;
        private readonly Label _text;
        private readonly ToolTip _toolTip = new ToolTip();
        private MessageType _infoType = MessageType.INFORMATION;
        private string _message;
        private bool _enableTooltip = true;

        public MessageToast()
        {
            _icon = new PictureBox { Dock = DockStyle.Left, Width = 28, SizeMode = PictureBoxSizeMode.CenterImage };
            _text = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true, UseMnemonic = false };
            Controls.Add(_text);
            Controls.Add(_icon);
            InfoType = MessageType.INFORMATION;
        }

        /// <summary>
        /// The message as set, tokens not yet replaced; null or empty means no message.
        /// </summary>
        public string Message
        {
            get { return _message; }
            set
            {
                _message = value;
                _text.Text = ResourceUtil.ReplaceString(value);
                _toolTip.SetToolTip(_text, _enableTooltip ? _text.Text : null);
            }
        }

        public MessageType InfoType
        {
            get { return _infoType; }
            set
            {
                _infoType = value;
                switch (value)
                {
                    case MessageType.ERROR:
                        _icon.Image = Properties.Resources.icon_quick_error;
                        BackColor = Color.FromArgb(253, 236, 234);
                        break;
                    case MessageType.WARNING:
                        _icon.Image = Properties.Resources.icon_quick_alert;
                        BackColor = Color.FromArgb(255, 249, 240);
                        break;
                    case MessageType.SUCCESS:
                        _icon.Image = Properties.Resources.icon_quick_success;
                        BackColor = Color.FromArgb(237, 247, 237);
                        break;
                    default:
                        _icon.Image = Properties.Resources.icon_quick_info;
                        BackColor = Color.FromArgb(235, 244, 251);
                        break;
                }
            }
        }

        public ContentAlignment MessageAlignment
        {
            get { return _text.TextAlign; }
            set { _text.TextAlign = value; }
        }

        /// <summary>
        /// Whether resting the mouse on the message shows it in full as a tool tip.
        /// </summary>
        public bool EnableTooltip
        {
            get { return _enableTooltip; }
            set
            {
                _enableTooltip = value;
                _toolTip.SetToolTip(_text, value ? _text.Text : null);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _toolTip.Dispose();
            base.Dispose(disposing);
        }
    }
}
