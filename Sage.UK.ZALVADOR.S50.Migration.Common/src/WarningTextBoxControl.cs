/*
 * Wraps a bordered text box with an error icon to its right and exposes the inner box's text,
 * password character and maximum length. Setting InputHasError shows or hides the icon and turns
 * the border red or black. Callers attach validation to the inner TextChanged through
 * ValidateText. The inner KeyDown is raised again as TextKeyDown.
 */
#region

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class WarningTextBoxControl : UserControl
    {
        #region Delegates

        public delegate void InnerTextEvent(object sender, KeyEventArgs e);

        #endregion

        private bool _error;
        private IContainer components;
        private PictureBox pictureBox1;
        private ColorfulBorderTextBox txtInput;

        public WarningTextBoxControl()
        {
            InitializeComponent();
        }

        [Category("Appearance")]
        [Description("Text of TextBox")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text
        {
            get
            {
                return txtInput.Text;
            }
            set
            {
                txtInput.Text = value;
            }
        }

        [Category("Behavior")]
        [Description("PasswordChar of TextBox")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public char PasswordChar
        {
            get
            {
                return txtInput.PasswordChar;
            }
            set
            {
                txtInput.PasswordChar = value;
            }
        }

        [Category("Behavior")]
        [Description("Maximum Length")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public int MaxLength
        {
            // This property is write-only; it forwards to the inner box and has no getter.
            set
            {
                txtInput.MaxLength = value;
            }
        }

        public bool InputHasError
        {
            get { return _error; }
            set
            {
                _error = value;
                // The icon is not hidden in InitializeComponent, so it shows until this setter
                // first runs with false.
                pictureBox1.Visible = _error;

                if (_error)
                {
                    txtInput.BorderColor = Color.Red;
                }
                else
                {
                    txtInput.BorderColor = Color.Black;
                }
            }
        }

        public event InnerTextEvent TextKeyDown;

        public void ValidateText(EventHandler validate)
        {
            // Each call adds another subscription, so passing the same handler twice runs it twice
            // per change.
            txtInput.TextChanged += validate;
        }

        public void SelectText()
        {
            txtInput.SelectAll();
        }

        private void OnKeyDown(object sender, KeyEventArgs e)
        {
            if (TextKeyDown != null)
            {
                // The sender is replaced by this control, so subscribers see the wrapper rather
                // than the inner text box.
                TextKeyDown(this, e);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            pictureBox1 = new PictureBox();
            txtInput = new ColorfulBorderTextBox();
            ((ISupportInitialize)pictureBox1).BeginInit();
            DoubleBuffered = true;
            SuspendLayout();
            pictureBox1.Image = Properties.Resources.Error;
            pictureBox1.Location = new Point(184, 5);
            pictureBox1.Name = "pictureBox1";
            pictureBox1.Size = new Size(20, 20);
            pictureBox1.TabIndex = 1;
            pictureBox1.TabStop = false;
            txtInput.BorderColor = Color.Black;
            txtInput.Location = new Point(1, 1);
            txtInput.Name = "txtInput";
            txtInput.Size = new Size(180, 23);
            txtInput.TabIndex = 2;
            txtInput.KeyDown += OnKeyDown;
            AutoScaleDimensions = new SizeF(7F, 15F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(txtInput);
            Controls.Add(pictureBox1);
            Font = new Font("Segoe UI", 9F);
            Name = "WarningTextBoxControl";
            Size = new Size(207, 25);
            ((ISupportInitialize)pictureBox1).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
