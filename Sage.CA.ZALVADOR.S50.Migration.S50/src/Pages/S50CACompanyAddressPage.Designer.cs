using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    partial class S50CACompanyAddressPage
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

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
            this.panel1 = new System.Windows.Forms.Panel();
            this.mcError = new MessageToast();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.txtPhone = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtCountry = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtPostCode = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtCity = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtAddress2 = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtAddress1 = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.txtCompanyName = new Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl();
            this.lblCityValue = new System.Windows.Forms.Label();
            this.lblProvinceValue = new System.Windows.Forms.Label();
            this.lblCountryValue = new System.Windows.Forms.Label();
            this.lblPostCodeValue = new System.Windows.Forms.Label();
            this.lblAddress2Value = new System.Windows.Forms.Label();
            this.lblCountry = new System.Windows.Forms.Label();
            this.lblPostCode = new System.Windows.Forms.Label();
            this.lblAddress2 = new System.Windows.Forms.Label();
            this.lblProvince = new System.Windows.Forms.Label();
            this.lblCity = new System.Windows.Forms.Label();
            this.lblPhone = new System.Windows.Forms.Label();
            this.lblPhoneValue = new System.Windows.Forms.Label();
            this.lblAddressValue = new System.Windows.Forms.Label();
            this.lblCompanyName = new System.Windows.Forms.Label();
            this.lblAddress = new System.Windows.Forms.Label();
            this.lblCompanyNameValue = new System.Windows.Forms.Label();
            this.lblInstruction = new System.Windows.Forms.Label();
            this.panel1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.mcError);
            this.panel1.Controls.Add(this.groupBox1);
            this.panel1.Controls.Add(this.lblInstruction);
            this.panel1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(767, 354);
            this.panel1.TabIndex = 1;
            // 
            // mcError
            // 
            this.mcError.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(242)))), ((int)(((byte)(240)))));
            this.mcError.CausesValidation = false;
            this.mcError.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.mcError.InfoType = Sage.UK.ZALVADOR.S50.Migration.Common.MessageType.Error;
            this.mcError.Location = new System.Drawing.Point(20, 275);
            this.mcError.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.mcError.MaximumSize = new System.Drawing.Size(800, 148);
            this.mcError.Message = "CompanyAddressPage_MissingInfoError";
            this.mcError.MinimumSize = new System.Drawing.Size(288, 48);
            this.mcError.Name = "mcError";
            this.mcError.Size = new System.Drawing.Size(720, 48);
            this.mcError.TabIndex = 137;
            this.mcError.Visible = false;
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.groupBox1.Controls.Add(this.txtPhone);
            this.groupBox1.Controls.Add(this.txtCountry);
            this.groupBox1.Controls.Add(this.txtPostCode);
            this.groupBox1.Controls.Add(this.txtCity);
            this.groupBox1.Controls.Add(this.txtAddress2);
            this.groupBox1.Controls.Add(this.txtAddress1);
            this.groupBox1.Controls.Add(this.txtCompanyName);
            this.groupBox1.Controls.Add(this.lblCityValue);
            this.groupBox1.Controls.Add(this.lblProvinceValue);
            this.groupBox1.Controls.Add(this.lblCountryValue);
            this.groupBox1.Controls.Add(this.lblPostCodeValue);
            this.groupBox1.Controls.Add(this.lblAddress2Value);
            this.groupBox1.Controls.Add(this.lblCountry);
            this.groupBox1.Controls.Add(this.lblPostCode);
            this.groupBox1.Controls.Add(this.lblAddress2);
            this.groupBox1.Controls.Add(this.lblProvince);
            this.groupBox1.Controls.Add(this.lblCity);
            this.groupBox1.Controls.Add(this.lblPhone);
            this.groupBox1.Controls.Add(this.lblPhoneValue);
            this.groupBox1.Controls.Add(this.lblAddressValue);
            this.groupBox1.Controls.Add(this.lblCompanyName);
            this.groupBox1.Controls.Add(this.lblAddress);
            this.groupBox1.Controls.Add(this.lblCompanyNameValue);
            this.groupBox1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.groupBox1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.groupBox1.Location = new System.Drawing.Point(20, 18);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(720, 250);
            this.groupBox1.TabIndex = 135;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "#CompanyAddressPage_CompanyAddress#";
            // 
            // txtPhone
            // 
            this.txtPhone.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtPhone.InputHasError = false;
            this.txtPhone.Location = new System.Drawing.Point(168, 190);
            this.txtPhone.Name = "txtPhone";
            this.txtPhone.PasswordChar = '\0';
            this.txtPhone.Size = new System.Drawing.Size(207, 25);
            this.txtPhone.TabIndex = 59;
            // 
            // txtCountry
            // 
            this.txtCountry.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtCountry.InputHasError = false;
            this.txtCountry.Location = new System.Drawing.Point(168, 165);
            this.txtCountry.Name = "txtCountry";
            this.txtCountry.PasswordChar = '\0';
            this.txtCountry.Size = new System.Drawing.Size(207, 25);
            this.txtCountry.TabIndex = 58;
            // 
            // txtPostCode
            // 
            this.txtPostCode.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtPostCode.InputHasError = false;
            this.txtPostCode.Location = new System.Drawing.Point(168, 140);
            this.txtPostCode.Name = "txtPostCode";
            this.txtPostCode.PasswordChar = '\0';
            this.txtPostCode.Size = new System.Drawing.Size(207, 25);
            this.txtPostCode.TabIndex = 57;
            // 
            // txtCity
            // 
            this.txtCity.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtCity.InputHasError = false;
            this.txtCity.Location = new System.Drawing.Point(168, 90);
            this.txtCity.Name = "txtCity";
            this.txtCity.PasswordChar = '\0';
            this.txtCity.Size = new System.Drawing.Size(207, 25);
            this.txtCity.TabIndex = 55;
            // 
            // txtAddress2
            // 
            this.txtAddress2.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtAddress2.InputHasError = false;
            this.txtAddress2.Location = new System.Drawing.Point(168, 65);
            this.txtAddress2.Name = "txtAddress2";
            this.txtAddress2.PasswordChar = '\0';
            this.txtAddress2.Size = new System.Drawing.Size(207, 25);
            this.txtAddress2.TabIndex = 54;
            // 
            // txtAddress1
            // 
            this.txtAddress1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtAddress1.InputHasError = false;
            this.txtAddress1.Location = new System.Drawing.Point(168, 40);
            this.txtAddress1.Name = "txtAddress1";
            this.txtAddress1.PasswordChar = '\0';
            this.txtAddress1.Size = new System.Drawing.Size(207, 25);
            this.txtAddress1.TabIndex = 53;
            // 
            // txtCompanyName
            // 
            this.txtCompanyName.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.txtCompanyName.InputHasError = false;
            this.txtCompanyName.Location = new System.Drawing.Point(168, 15);
            this.txtCompanyName.Name = "txtCompanyName";
            this.txtCompanyName.PasswordChar = '\0';
            this.txtCompanyName.Size = new System.Drawing.Size(207, 25);
            this.txtCompanyName.TabIndex = 52;
            // 
            // lblCityValue
            // 
            this.lblCityValue.AutoSize = true;
            this.lblCityValue.Location = new System.Drawing.Point(170, 100);
            this.lblCityValue.Name = "lblCityValue";
            this.lblCityValue.Size = new System.Drawing.Size(0, 15);
            this.lblCityValue.TabIndex = 51;
            // 
            // lblProvinceValue
            // 
            this.lblProvinceValue.AutoSize = true;
            this.lblProvinceValue.Location = new System.Drawing.Point(170, 125);
            this.lblProvinceValue.Name = "lblProvinceValue";
            this.lblProvinceValue.Size = new System.Drawing.Size(0, 15);
            this.lblProvinceValue.TabIndex = 50;
            // 
            // lblCountryValue
            // 
            this.lblCountryValue.AutoSize = true;
            this.lblCountryValue.Location = new System.Drawing.Point(170, 175);
            this.lblCountryValue.Name = "lblCountryValue";
            this.lblCountryValue.Size = new System.Drawing.Size(0, 15);
            this.lblCountryValue.TabIndex = 49;
            // 
            // lblPostCodeValue
            // 
            this.lblPostCodeValue.AutoSize = true;
            this.lblPostCodeValue.Location = new System.Drawing.Point(170, 150);
            this.lblPostCodeValue.Name = "lblPostCodeValue";
            this.lblPostCodeValue.Size = new System.Drawing.Size(0, 15);
            this.lblPostCodeValue.TabIndex = 48;
            // 
            // lblAddress2Value
            // 
            this.lblAddress2Value.AutoSize = true;
            this.lblAddress2Value.Location = new System.Drawing.Point(170, 75);
            this.lblAddress2Value.Name = "lblAddress2Value";
            this.lblAddress2Value.Size = new System.Drawing.Size(0, 15);
            this.lblAddress2Value.TabIndex = 47;
            // 
            // lblCountry
            // 
            this.lblCountry.AutoSize = true;
            this.lblCountry.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblCountry.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCountry.Location = new System.Drawing.Point(34, 175);
            this.lblCountry.Name = "lblCountry";
            this.lblCountry.Size = new System.Drawing.Size(192, 15);
            this.lblCountry.TabIndex = 46;
            this.lblCountry.Text = "#CompanyAddressPage_Country#";
            // 
            // lblPostCode
            // 
            this.lblPostCode.AutoSize = true;
            this.lblPostCode.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblPostCode.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblPostCode.Location = new System.Drawing.Point(34, 150);
            this.lblPostCode.Name = "lblPostCode";
            this.lblPostCode.Size = new System.Drawing.Size(209, 15);
            this.lblPostCode.TabIndex = 45;
            this.lblPostCode.Text = "#CompanyAddressPage_PostalCode#";
            // 
            // lblAddress2
            // 
            this.lblAddress2.AutoSize = true;
            this.lblAddress2.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblAddress2.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblAddress2.Location = new System.Drawing.Point(34, 75);
            this.lblAddress2.Name = "lblAddress2";
            this.lblAddress2.Size = new System.Drawing.Size(199, 15);
            this.lblAddress2.TabIndex = 44;
            this.lblAddress2.Text = "#CompanyAddressPage_Address2#";
            // 
            // lblProvince
            // 
            this.lblProvince.AutoSize = true;
            this.lblProvince.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblProvince.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblProvince.Location = new System.Drawing.Point(34, 125);
            this.lblProvince.Name = "lblProvince";
            this.lblProvince.Size = new System.Drawing.Size(197, 15);
            this.lblProvince.TabIndex = 39;
            this.lblProvince.Text = "#CompanyAddressPage_Province#";
            // 
            // lblCity
            // 
            this.lblCity.AutoSize = true;
            this.lblCity.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblCity.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCity.Location = new System.Drawing.Point(34, 100);
            this.lblCity.Name = "lblCity";
            this.lblCity.Size = new System.Drawing.Size(169, 15);
            this.lblCity.TabIndex = 38;
            this.lblCity.Text = "#CompanyAddressPage_City#";
            // 
            // lblPhone
            // 
            this.lblPhone.AutoSize = true;
            this.lblPhone.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblPhone.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblPhone.Location = new System.Drawing.Point(34, 200);
            this.lblPhone.Name = "lblPhone";
            this.lblPhone.Size = new System.Drawing.Size(206, 15);
            this.lblPhone.TabIndex = 36;
            this.lblPhone.Text = "#CompanyAddressPage_Telephone#";
            // 
            // lblPhoneValue
            // 
            this.lblPhoneValue.AutoSize = true;
            this.lblPhoneValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblPhoneValue.Location = new System.Drawing.Point(170, 200);
            this.lblPhoneValue.Name = "lblPhoneValue";
            this.lblPhoneValue.Size = new System.Drawing.Size(0, 15);
            this.lblPhoneValue.TabIndex = 33;
            // 
            // lblAddressValue
            // 
            this.lblAddressValue.AutoSize = true;
            this.lblAddressValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblAddressValue.Location = new System.Drawing.Point(170, 50);
            this.lblAddressValue.Name = "lblAddressValue";
            this.lblAddressValue.Size = new System.Drawing.Size(0, 15);
            this.lblAddressValue.TabIndex = 27;
            // 
            // lblCompanyName
            // 
            this.lblCompanyName.AutoSize = true;
            this.lblCompanyName.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblCompanyName.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompanyName.Location = new System.Drawing.Point(34, 25);
            this.lblCompanyName.Name = "lblCompanyName";
            this.lblCompanyName.Size = new System.Drawing.Size(232, 15);
            this.lblCompanyName.TabIndex = 1;
            this.lblCompanyName.Text = "#CompanyAddressPage_CompanyName#";
            // 
            // lblAddress
            // 
            this.lblAddress.AutoSize = true;
            this.lblAddress.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblAddress.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblAddress.Location = new System.Drawing.Point(34, 50);
            this.lblAddress.Name = "lblAddress";
            this.lblAddress.Size = new System.Drawing.Size(199, 15);
            this.lblAddress.TabIndex = 2;
            this.lblAddress.Text = "#CompanyAddressPage_Address1#";
            // 
            // lblCompanyNameValue
            // 
            this.lblCompanyNameValue.AutoSize = true;
            this.lblCompanyNameValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblCompanyNameValue.Location = new System.Drawing.Point(170, 25);
            this.lblCompanyNameValue.Name = "lblCompanyNameValue";
            this.lblCompanyNameValue.Size = new System.Drawing.Size(0, 15);
            this.lblCompanyNameValue.TabIndex = 5;
            // 
            // lblInstruction
            // 
            this.lblInstruction.AutoSize = true;
            this.lblInstruction.Location = new System.Drawing.Point(15, 0);
            this.lblInstruction.Name = "lblInstruction";
            this.lblInstruction.Size = new System.Drawing.Size(171, 15);
            this.lblInstruction.TabIndex = 136;
            this.lblInstruction.Text = "#CompanyAddressPage_Intro#";
            // 
            // S50CACompanyAddressPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Name = "S50CACompanyAddressPage";
            this.Size = new System.Drawing.Size(767, 354);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.GroupBox groupBox1;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtCompanyName;
        private System.Windows.Forms.Label lblCityValue;
        private System.Windows.Forms.Label lblProvinceValue;
        private System.Windows.Forms.Label lblCountryValue;
        private System.Windows.Forms.Label lblPostCodeValue;
        private System.Windows.Forms.Label lblAddress2Value;
        private System.Windows.Forms.Label lblCountry;
        private System.Windows.Forms.Label lblPostCode;
        private System.Windows.Forms.Label lblAddress2;
        private System.Windows.Forms.Label lblProvince;
        private System.Windows.Forms.Label lblCity;
        private System.Windows.Forms.Label lblPhone;
        private System.Windows.Forms.Label lblPhoneValue;
        private System.Windows.Forms.Label lblAddressValue;
        private System.Windows.Forms.Label lblCompanyName;
        private System.Windows.Forms.Label lblAddress;
        private System.Windows.Forms.Label lblCompanyNameValue;
        private System.Windows.Forms.Label lblInstruction;
        private MessageToast mcError;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtPhone;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtCountry;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtPostCode;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtCity;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtAddress2;
        private Sage.UK.ZALVADOR.S50.Migration.Common.WarningTextBoxControl txtAddress1;
    }
}
