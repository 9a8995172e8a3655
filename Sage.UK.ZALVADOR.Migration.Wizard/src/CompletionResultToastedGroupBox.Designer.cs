namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class CompletionResultToastedGroupBox
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.messageToast = new Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast();
            this.SuspendLayout();
            // 
            // messageToast
            // 
            this.messageToast.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(250)))), ((int)(((byte)(252)))));
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.Info;
            this.messageToast.Location = new System.Drawing.Point(1, 0);
            this.messageToast.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.messageToast.Message = "Group Header Text";
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new System.Drawing.Size(653, 30);
            this.messageToast.TabIndex = 0;
            this.messageToast.Visible = false;
            // 
            // CompletionResultToastedGroupBox
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.messageToast);
            this.Name = "CompletionResultToastedGroupBox";
            this.Size = new System.Drawing.Size(900, 150);
            this.ResumeLayout(false);

        }

        #endregion

        private S50.Migration.Common.MessageToast messageToast;
    }
}
