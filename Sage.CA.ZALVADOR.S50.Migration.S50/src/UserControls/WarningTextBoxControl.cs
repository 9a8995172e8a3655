/*
 * Wraps a bordered text box and a hidden error icon in one user control, passing the inner box's
 * text, password character and maximum length through as the control's own properties. Setting
 * InputHasError stores the flag and then shows or hides the icon and turns the border red or
 * black. The host screen supplies its own validation by attaching a handler through ValidateText,
 * so that handler runs on every text change.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Sage.CA.ZALVADOR.S50.Migration.S50.Properties;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using System.Drawing;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.UserControls
{
    public class WarningTextBoxControl : UserControl
    {
        /// <summary>
        /// Backing flag for InputHasError; SetError reads it for the icon, so it must be assigned
        /// before SetError is called.
        /// </summary>
        private bool _error;

        private IContainer components;
        private PictureBox pictureBox1;
        private ColorfulBorderTextBox txtInput;

        #region Public Methods
        public bool InputHasError
        {
            get { return _error; }
            // The field is set first because SetError takes icon visibility from _error but the
            // border colour from its argument.
            set { _error = value; SetError(_error); }
        }

        public WarningTextBoxControl()
        {
            InitializeComponent();
        }
        #endregion

        /// <summary>
        /// Handle the TextChanged event in the txtInput ctrl
        /// </summary>
        /// <param name="validate">The custom implementation from the parent screen 
        /// that validates the text as keys are pressed.</param>
        public void ValidateText(EventHandler validate)
        {
            // Each call adds one more subscription and none is removed here, so calling this twice
            // runs the validator twice per change.
            txtInput.TextChanged += validate;
        }

        #region Property Extensions

        /// <summary>
        /// This bad boy allows us to expose the Text Property
        /// Outside the scope of the control.
        /// </summary>
        [Category("Appearance")]
        [Description("Text of TextBox")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text
        {
            // Reads and writes the inner box, so callers and the designer see the typed text
            // rather than the UserControl's own Text.
            get { return txtInput.Text; }
            set { txtInput.Text = value; }
        }

        /// <summary>
        /// This allows us to expose the Password Char Property
        /// Outside the scope of the control
        /// </summary>
        [Category("Behavior")]
        [Description("PasswordChar of TextBox")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public char PasswordChar
        {
            get {
                return txtInput.PasswordChar;
            }
            set { txtInput.PasswordChar = value; }
        }

        /// <summary>
        /// This allows us to expose the maximum length of 
        /// the text box to be dynamically updated.
        /// </summary>
        [Category("Behavior")]
        [Description("Maximum Length")]
        [Browsable(true)]
        [EditorBrowsable(EditorBrowsableState.Always)]
        public int MaxLength
        {
            // Write-only, so the current limit cannot be read back through this control.
            set { txtInput.MaxLength = value; }
        }
        #endregion

        #region Private Methods
        private void SetError( bool hasError )
        {
            // For example, true gives a visible icon with a red border, and false hides the icon
            // and restores black.
            pictureBox1.Visible = _error;

            if ( hasError )
            {
                txtInput.BorderColor = Color.Red;
            }
            else
            {
                txtInput.BorderColor = Color.Black;
            }
        }
        #endregion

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
            this.pictureBox1 = new PictureBox();
            this.txtInput = new ColorfulBorderTextBox();
            ((ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = Resources.MappingError;
            this.pictureBox1.Location = new Point(184, 5);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new Size(20, 20);
            this.pictureBox1.TabIndex = 1;
            this.pictureBox1.TabStop = false;
            this.pictureBox1.Visible = false;
            // 
            // txtInput
            // 
            this.txtInput.BorderColor = Color.Black;
            this.txtInput.Location = new Point(1, 1);
            this.txtInput.Name = "txtInput";
            this.txtInput.Size = new Size(180, 23);
            this.txtInput.TabIndex = 2;
            // 
            // WarningTextBoxControl
            // 
            this.AutoScaleDimensions = new SizeF(7F, 15F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.txtInput);
            this.Controls.Add(this.pictureBox1);
            this.Font = new Font("Segoe UI", 9F);
            this.Name = "WarningTextBoxControl";
            this.Size = new Size(207, 25);
            ((ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
