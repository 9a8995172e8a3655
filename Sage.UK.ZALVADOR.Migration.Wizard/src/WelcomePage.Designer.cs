using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    partial class WelcomePage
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
            if (disposing && (components != null))
            {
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
            this.TargetPluginLabel = new System.Windows.Forms.Label();
            this.SourcePluginLabel = new System.Windows.Forms.Label();
            this.ExplanationLabel = new System.Windows.Forms.Label();
            this.WelcomeLabel = new System.Windows.Forms.Label();
            this.lblDisclaimer1 = new System.Windows.Forms.Label();
            this.lblDisclaimer3 = new System.Windows.Forms.Label();
            this.lblDisclaimer5 = new System.Windows.Forms.Label();
            this.lblDisclaimer2 = new System.Windows.Forms.Label();
            this.lblDisclaimer4 = new System.Windows.Forms.Label();
            this.SourcePluginsCombo = new System.Windows.Forms.ComboBox();
            this.TargetPluginsCombo = new System.Windows.Forms.ComboBox();
            this.lblDisclaimer6 = new System.Windows.Forms.Label();
            this.lblDisclaimer7 = new System.Windows.Forms.Label();
            this.SingleSourceLabel = new System.Windows.Forms.Label();
            this.SingleTargetLabel = new System.Windows.Forms.Label();
            this.messageToast = new Sage.UK.ZALVADOR.S50.Migration.Common.MessageToast();
            this.SuspendLayout();
            // 
            // TargetPluginLabel
            // 
            this.TargetPluginLabel.AutoSize = true;
            this.TargetPluginLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.TargetPluginLabel.Location = new System.Drawing.Point(79, 244);
            this.TargetPluginLabel.Name = "TargetPluginLabel";
            this.TargetPluginLabel.Size = new System.Drawing.Size(197, 15);
            this.TargetPluginLabel.TabIndex = 5;
            this.TargetPluginLabel.Text = "#WelcomePage_TargetPluginLabel#";
            // 
            // SourcePluginLabel
            // 
            this.SourcePluginLabel.AutoSize = true;
            this.SourcePluginLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.SourcePluginLabel.Location = new System.Drawing.Point(79, 211);
            this.SourcePluginLabel.Name = "SourcePluginLabel";
            this.SourcePluginLabel.Size = new System.Drawing.Size(200, 15);
            this.SourcePluginLabel.TabIndex = 4;
            this.SourcePluginLabel.Text = "#WelcomePage_SourcePluginLabel#";
            // 
            // ExplanationLabel
            // 
            this.ExplanationLabel.BackColor = System.Drawing.Color.White;
            this.ExplanationLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.ExplanationLabel.Location = new System.Drawing.Point(14, 170);
            this.ExplanationLabel.Name = "ExplanationLabel";
            this.ExplanationLabel.Size = new System.Drawing.Size(743, 23);
            this.ExplanationLabel.TabIndex = 2;
            this.ExplanationLabel.Text = "#WelcomePage_ExplanationLabel#";
            // 
            // WelcomeLabel
            // 
            this.WelcomeLabel.BackColor = System.Drawing.Color.White;
            this.WelcomeLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.WelcomeLabel.Location = new System.Drawing.Point(14, 7);
            this.WelcomeLabel.Name = "WelcomeLabel";
            this.WelcomeLabel.Size = new System.Drawing.Size(743, 30);
            this.WelcomeLabel.TabIndex = 0;
            this.WelcomeLabel.Text = "#WelcomePage_WelcomeLabel#";
            // 
            // lblDisclaimer1
            // 
            this.lblDisclaimer1.BackColor = System.Drawing.Color.White;
            this.lblDisclaimer1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblDisclaimer1.Location = new System.Drawing.Point(14, 47);
            this.lblDisclaimer1.Name = "lblDisclaimer1";
            this.lblDisclaimer1.Size = new System.Drawing.Size(743, 18);
            this.lblDisclaimer1.TabIndex = 7;
            this.lblDisclaimer1.Text = "#WelcomePage_DisclaimerLabel#";
            // 
            // lblDisclaimer3
            // 
            this.lblDisclaimer3.BackColor = System.Drawing.Color.White;
            this.lblDisclaimer3.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblDisclaimer3.Location = new System.Drawing.Point(79, 77);
            this.lblDisclaimer3.Name = "lblDisclaimer3";
            this.lblDisclaimer3.Size = new System.Drawing.Size(630, 18);
            this.lblDisclaimer3.TabIndex = 8;
            this.lblDisclaimer3.Text = "#WelcomePage_DisclaimerLabel_Pt1#";
            // 
            // lblDisclaimer5
            // 
            this.lblDisclaimer5.BackColor = System.Drawing.Color.White;
            this.lblDisclaimer5.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblDisclaimer5.Location = new System.Drawing.Point(79, 100);
            this.lblDisclaimer5.Name = "lblDisclaimer5";
            this.lblDisclaimer5.Size = new System.Drawing.Size(630, 18);
            this.lblDisclaimer5.TabIndex = 9;
            this.lblDisclaimer5.Text = "#WelcomePage_DisclaimerLabel_Pt2#";
            // 
            // lblDisclaimer2
            // 
            this.lblDisclaimer2.BackColor = System.Drawing.Color.Transparent;
            this.lblDisclaimer2.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDisclaimer2.ForeColor = System.Drawing.Color.Gray;
            this.lblDisclaimer2.Location = new System.Drawing.Point(56, 72);
            this.lblDisclaimer2.Name = "lblDisclaimer2";
            this.lblDisclaimer2.Size = new System.Drawing.Size(20, 20);
            this.lblDisclaimer2.TabIndex = 10;
            this.lblDisclaimer2.Text = "•";
            this.lblDisclaimer2.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            // 
            // lblDisclaimer4
            // 
            this.lblDisclaimer4.BackColor = System.Drawing.Color.Transparent;
            this.lblDisclaimer4.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDisclaimer4.ForeColor = System.Drawing.Color.Gray;
            this.lblDisclaimer4.Location = new System.Drawing.Point(56, 95);
            this.lblDisclaimer4.Name = "lblDisclaimer4";
            this.lblDisclaimer4.Size = new System.Drawing.Size(20, 20);
            this.lblDisclaimer4.TabIndex = 11;
            this.lblDisclaimer4.Text = "•";
            this.lblDisclaimer4.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            // 
            // SourcePluginsCombo
            // 
            this.SourcePluginsCombo.BackColor = System.Drawing.Color.White;
            this.SourcePluginsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.SourcePluginsCombo.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.SourcePluginsCombo.FormattingEnabled = true;
            this.SourcePluginsCombo.Location = new System.Drawing.Point(157, 208);
            this.SourcePluginsCombo.Name = "SourcePluginsCombo";
            this.SourcePluginsCombo.Size = new System.Drawing.Size(342, 23);
            this.SourcePluginsCombo.TabIndex = 17;
            this.SourcePluginsCombo.SelectedIndexChanged += new System.EventHandler(this.SourcePluginsCombo_SelectedIndexChanged);
            // 
            // TargetPluginsCombo
            // 
            this.TargetPluginsCombo.BackColor = System.Drawing.Color.White;
            this.TargetPluginsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.TargetPluginsCombo.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.TargetPluginsCombo.FormattingEnabled = true;
            this.TargetPluginsCombo.Location = new System.Drawing.Point(157, 241);
            this.TargetPluginsCombo.Name = "TargetPluginsCombo";
            this.TargetPluginsCombo.Size = new System.Drawing.Size(342, 23);
            this.TargetPluginsCombo.TabIndex = 18;
            // 
            // lblDisclaimer6
            // 
            this.lblDisclaimer6.BackColor = System.Drawing.Color.Transparent;
            this.lblDisclaimer6.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDisclaimer6.ForeColor = System.Drawing.Color.Gray;
            this.lblDisclaimer6.Location = new System.Drawing.Point(56, 118);
            this.lblDisclaimer6.Name = "lblDisclaimer6";
            this.lblDisclaimer6.Size = new System.Drawing.Size(20, 20);
            this.lblDisclaimer6.TabIndex = 19;
            this.lblDisclaimer6.Text = "•";
            this.lblDisclaimer6.TextAlign = System.Drawing.ContentAlignment.BottomCenter;
            // 
            // lblDisclaimer7
            // 
            this.lblDisclaimer7.BackColor = System.Drawing.Color.White;
            this.lblDisclaimer7.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblDisclaimer7.Location = new System.Drawing.Point(79, 123);
            this.lblDisclaimer7.Name = "lblDisclaimer7";
            this.lblDisclaimer7.Size = new System.Drawing.Size(630, 35);
            this.lblDisclaimer7.TabIndex = 20;
            this.lblDisclaimer7.Text = "#WelcomePage_DisclaimerLabel_Pt3#";
            // 
            // SingleSourceLabel
            // 
            this.SingleSourceLabel.AutoSize = true;
            this.SingleSourceLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.SingleSourceLabel.Location = new System.Drawing.Point(154, 211);
            this.SingleSourceLabel.Name = "SingleSourceLabel";
            this.SingleSourceLabel.Size = new System.Drawing.Size(103, 15);
            this.SingleSourceLabel.TabIndex = 21;
            this.SingleSourceLabel.Text = "SingleSourceLabel";
            // 
            // SingleTargetLabel
            // 
            this.SingleTargetLabel.AutoSize = true;
            this.SingleTargetLabel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.SingleTargetLabel.Location = new System.Drawing.Point(154, 244);
            this.SingleTargetLabel.Name = "SingleTargetLabel";
            this.SingleTargetLabel.Size = new System.Drawing.Size(100, 15);
            this.SingleTargetLabel.TabIndex = 22;
            this.SingleTargetLabel.Text = "SingleTargetLabel";
            // 
            // messageToast
            // 
            this.messageToast.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(249)))), ((int)(((byte)(240)))));
            this.messageToast.CausesValidation = false;
            this.messageToast.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.messageToast.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.tError;
            this.messageToast.Location = new System.Drawing.Point(20, 294);
            this.messageToast.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.messageToast.MaximumSize = new System.Drawing.Size(800, 148);
            this.messageToast.Message = "Plugin Errors";
            this.messageToast.MinimumSize = new System.Drawing.Size(288, 36);
            this.messageToast.Name = "messageToast";
            this.messageToast.Size = new System.Drawing.Size(712, 36);
            this.messageToast.TabIndex = 149;
            this.messageToast.Visible = false;
            // 
            // WelcomePage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.messageToast);
            this.Controls.Add(this.SingleTargetLabel);
            this.Controls.Add(this.SingleSourceLabel);
            this.Controls.Add(this.lblDisclaimer7);
            this.Controls.Add(this.lblDisclaimer6);
            this.Controls.Add(this.TargetPluginsCombo);
            this.Controls.Add(this.SourcePluginsCombo);
            this.Controls.Add(this.lblDisclaimer2);
            this.Controls.Add(this.lblDisclaimer4);
            this.Controls.Add(this.lblDisclaimer5);
            this.Controls.Add(this.lblDisclaimer3);
            this.Controls.Add(this.lblDisclaimer1);
            this.Controls.Add(this.TargetPluginLabel);
            this.Controls.Add(this.SourcePluginLabel);
            this.Controls.Add(this.ExplanationLabel);
            this.Controls.Add(this.WelcomeLabel);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "WelcomePage";
            this.Load += new System.EventHandler(this.WelcomePage_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Label WelcomeLabel;
        private System.Windows.Forms.Label ExplanationLabel;
        private System.Windows.Forms.Label SourcePluginLabel;
        private System.Windows.Forms.Label TargetPluginLabel;
        private System.Windows.Forms.Label lblDisclaimer1;
        private System.Windows.Forms.Label lblDisclaimer3;
        private System.Windows.Forms.Label lblDisclaimer5;
        private System.Windows.Forms.Label lblDisclaimer2;
        private System.Windows.Forms.Label lblDisclaimer4;
        private System.Windows.Forms.ComboBox SourcePluginsCombo;
        private System.Windows.Forms.ComboBox TargetPluginsCombo;
        private System.Windows.Forms.Label lblDisclaimer6;
        private System.Windows.Forms.Label lblDisclaimer7;
        private System.Windows.Forms.Label SingleSourceLabel;
        private System.Windows.Forms.Label SingleTargetLabel;
        private MessageToast messageToast;
    }
}
