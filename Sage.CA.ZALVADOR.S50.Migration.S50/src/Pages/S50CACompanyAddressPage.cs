using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard;
using ButtonState = Sage.UK.ZALVADOR.Migration.Wizard.ButtonState;
using Sage.UK.ZALVADOR.S50.Migration.S50.Core.Entities.Contract;
using Sage.UK.ZALVADOR.S50.Migration.S50.Core.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.S50.Core;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using System.Linq;
using Label = System.Windows.Forms.Label;
using ComboBox = System.Windows.Forms.ComboBox;
using System.Globalization;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// S50 Company address page
    /// </summary>
    public partial class S50CACompanyAddressPage : MigrationPage
    {
        private S50CACompanySettingsModel _model;

        /// <summary>
        /// Constructor
        /// </summary>
        public S50CACompanyAddressPage()
        {
            // required for Designer support - this calls InitializeComponent();
            this.InitializeComponent();
            this.PageName = "S50CACompanyAddressPage";
            this.PageTitle = "#CompanyInfo_PageTitle#";
            this.initializeTextBoxes();
        }

        /// <summary>
        /// This function is triggered when we display this page.
        /// </summary>
        public override void OnPageBegin()
        {
            // DO NOT REMOVE or EMPTY
            base.OnPageBegin();

            // The model is loaded from the company file only once; going back to this page keeps
            // earlier entries until ResetPage clears the model.
            if (_model == null)
            {
                // Displays company details from database.
                this.DisplayCompanyDetailsFromDB();
            }

            // If rollback occured, need to shift focus on the textbox having error.
            if (txtCompanyName.Visible && txtCompanyName.InputHasError)
                txtCompanyName.Focus();
            else if (txtAddress1.Visible && txtAddress1.InputHasError)
                 txtAddress1.Focus();
            else if (txtCity.Visible && txtCity.InputHasError)
                txtCity.Focus();
            else if (txtPostCode.Visible && txtPostCode.InputHasError)
                 txtPostCode.Focus();
            else if (txtCountry.Visible && txtCountry.InputHasError)
                 txtCountry.Focus();
             else if (txtPhone.Visible && txtPhone.InputHasError)
                txtPhone.Focus();
        }

        /// <summary>
        /// Returns the page content as an object - used for validation or home screen population
        /// </summary>
        /// <returns>IPageContent object</returns>
        public override IPageContent GetContent()
        {
            return _model;
        }

        /// <summary>
        /// This is executed when we move from one page to next.
        /// </summary>
        /// <returns></returns>
        public override bool OnNextClick()
        {
            if (this.ValidatePage())
            {
                // The model is updated only after validation passes, so it never holds a rejected
                // entry.
                this.UpdateAddress();
                return base.OnNextClick();
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// resets the page
        /// </summary>
        public void ResetPage()
        {
            // Clearing the model makes the next OnPageBegin reload the company details from the
            // company file.
            _model = null;
        }

        /// <summary>
        /// Initialize the text boxes
        /// </summary>
        private void initializeTextBoxes()
        {
            this.txtCompanyName.ValidateText(new System.EventHandler(this.ValidatetxtCompanyName));
            this.txtAddress1.ValidateText(new System.EventHandler(this.ValidatetxtAddress1));
            this.txtAddress2.ValidateText(new System.EventHandler(this.ValidatetxtAddress2));
            this.txtCity.ValidateText(new System.EventHandler(this.ValidatetxtCity));
            this.txtPostCode.ValidateText(new System.EventHandler(this.ValidatetxtPostCode));
            this.txtCountry.ValidateText(new System.EventHandler(this.ValidatetxtCountry));
            // Limits country entry to the length of a two-letter ISO code.
            this.txtCountry.MaxLength = 2;
            this.txtPhone.ValidateText(new System.EventHandler(this.ValidatetxtPhone));
        }

        /// <summary>
        /// This function checks if the company name is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtCompanyName(object sender, EventArgs e)
        {
            this.txtCompanyName.InputHasError = string.IsNullOrEmpty(txtCompanyName?.Text?.Trim());
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the company address is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtAddress1(object sender, EventArgs e)
        {
            this.txtAddress1.InputHasError = string.IsNullOrEmpty(txtAddress1?.Text?.Trim());
            // Line 2 is re-flagged here too, since its error depends on line 1: typing into line 1
            // has to clear the flag set on line 2.
            this.txtAddress2.InputHasError = (string.IsNullOrEmpty(txtAddress1.Text.Trim()) && string.IsNullOrEmpty(txtAddress2.Text.Trim()));
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the company address is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtAddress2(object sender, EventArgs e)
        {
            this.txtAddress2.InputHasError = (string.IsNullOrEmpty(txtAddress1?.Text?.Trim()) && string.IsNullOrEmpty(txtAddress2?.Text?.Trim()));
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the company city is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtCity(object sender, EventArgs e)
        {
            this.txtCity.InputHasError = string.IsNullOrEmpty(txtCity?.Text?.Trim());
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the post code is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtPostCode(object sender, EventArgs e)
        {
            this.txtPostCode.InputHasError = string.IsNullOrEmpty(txtPostCode?.Text?.Trim());
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the country is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtCountry(object sender, EventArgs e)
        {
            // Culture list grouped by LCID so each locale is tried once; the entry counts as valid
            // only if it matches a two-letter ISO region code, compared ignoring case, so "ca" and
            // "CA" both pass.
            List<CultureInfo> cultures = CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                                .GroupBy(c => c.LCID)
                                .Select(x => x.First()).ToList();

            bool isValidCountry = false;
            foreach (CultureInfo culture in cultures)
            {
                RegionInfo region = new RegionInfo(culture.Name);
                if (string.Equals(txtCountry?.Text?.Trim(), region.TwoLetterISORegionName, StringComparison.OrdinalIgnoreCase))
                {
                    isValidCountry = true;
                    break;
                }
            }

            this.txtCountry.InputHasError = string.IsNullOrEmpty(txtCountry?.Text?.Trim()) || !isValidCountry;
            this.ValidatePage();
        }

        /// <summary>
        /// This function checks if the phone is valid or not.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ValidatetxtPhone(object sender, EventArgs e)
        {
            // An empty entry is flagged before the format check, so Utility.ValidatePhone always
            // receives a non-empty value.
            this.txtPhone.InputHasError = string.IsNullOrEmpty(txtPhone?.Text?.Trim()) || !Utility.ValidatePhone(txtPhone?.Text?.Trim());
            this.ValidatePage();
        }

        /// <summary>
        /// Adds the imported company details to the settings model
        /// </summary>
        private void SetModel(S50CompanyRecord recCompany)
        {
            if (recCompany == null)
            {
                return;
            }
            var regions = CultureInfo.GetCultures(CultureTypes.SpecificCultures)
                             .Select(x => new RegionInfo(x.Name));
            // Matches the stored country text as a substring of the English region name; when
            // nothing matches, or the Country is null or empty, the model falls back to "CA".
            var currentRegion = string.IsNullOrEmpty(recCompany.Country) ? null : regions.FirstOrDefault(region => region.EnglishName.Contains(recCompany.Country));

            // The fiscal and session dates are read through .Value, so this assumes the scanned
            // record has all four dates set.
            _model = new S50CACompanySettingsModel()
            {
                CompanyName = recCompany.Name ?? string.Empty,
                FinancialYearMonth = recCompany.FiscalStartDate.Value.Month - 1,
                FinancialYearYear = recCompany.FiscalStartDate.Value.Year,
                ISOCountry = currentRegion == null ? "CA" : currentRegion.TwoLetterISORegionName,
                ISOBaseCurrency = Utility.CorrectBaseCurrCode(recCompany.BaseCurrCode),
                FiscalStartDate = recCompany.FiscalStartDate.Value,
                FiscalEndDate = recCompany.FiscalEndDate.Value,
                SessionDate = recCompany.SessionDate.Value,
                LastTransDate = recCompany.LastTransDate.Value,
                PageName = this.PageName
            };
        }

        #region Scanning Related Functions
        /// <summary>
        ///  Displays company details from database into the label and textbox.
        /// </summary>
        private void DisplayCompanyDetailsFromDB()
        {
            S50CompanyRecord recCompany = null;

            var scanStatus = RecordsScanner.Instance.ScanCompany(ref recCompany);
            // On a failed scan or a missing record the model stays null, every text box keeps its
            // designer visibility and GetContent returns null.
            if (scanStatus == PreScan.Failed || recCompany == null)
            {
                return;
            }

            this.SetModel(recCompany);

            // Address line 2 gets a text box only when both street lines are empty; if line 1
            // exists and line 2 does not, line 2 is hidden and saved as an empty label value.
            if (string.IsNullOrEmpty(recCompany.Street2))
            {
                // Display the second line input only when the first line of the address is empty.
                if (string.IsNullOrEmpty(recCompany.Street1))
                {
                    lblAddress2.Visible = true;
                    lblAddress2Value.Visible = false;
                    txtAddress2.Visible = true;
                }
                else
                {
                    lblAddress2.Visible = false;
                    lblAddress2Value.Visible = false;
                    txtAddress2.Visible = false;
                }
            }
            else
            {
                lblAddress2Value.Text = recCompany.Street2;
                lblAddress2Value.Visible = true;
                txtAddress2.Visible = false;
            }

            EnableTextBox(recCompany.Street1, lblAddressValue, txtAddress1);
            EnableTextBox(recCompany.City, lblCityValue, txtCity);
            lblProvinceValue.Text = recCompany.Prov;
            // Country is always shown as the fixed label "Canada", so the country text box stays
            // hidden and its validation does not run on this path.
            EnableTextBox("Canada", lblCountryValue, txtCountry);
            EnableTextBox(recCompany.PostCode, lblPostCodeValue, txtPostCode);
            // Phone1 is preferred; Phone2 is used only when Phone1 is empty. The label is filled
            // first so EnableTextBox can decide from it.
            lblPhoneValue.Text = string.IsNullOrEmpty(recCompany.Phone1) ? recCompany.Phone2 : recCompany.Phone1;
            EnableTextBox(lblPhoneValue.Text, lblPhoneValue, txtPhone);
            EnableTextBox(recCompany.Name, lblCompanyNameValue, txtCompanyName);

            //Set up the red line in the textbox based on the input
            this.txtCompanyName.InputHasError = string.IsNullOrEmpty(txtCompanyName.Text);
            this.txtAddress1.InputHasError = string.IsNullOrEmpty(txtAddress1.Text);
            this.txtAddress2.InputHasError = string.IsNullOrEmpty(txtAddress1.Text) &&  string.IsNullOrEmpty(txtAddress2.Text);
            this.txtCity.InputHasError = string.IsNullOrEmpty(txtCity.Text);
            this.txtPostCode.InputHasError = string.IsNullOrEmpty(txtPostCode.Text);
            this.txtCountry.InputHasError = string.IsNullOrEmpty(txtCountry.Text);
            this.txtPhone.InputHasError = string.IsNullOrEmpty(txtPhone.Text);
            // Runs after all flags are set so the Next button and the error toast reflect the
            // loaded data.
            ValidatePage();
        }

        /// <summary>
        /// This function sets up the label/textbox inputs.
        /// </summary>
        /// <param name="content">actual string to be displayed.</param>
        /// <param name="labelControl">the control to display actual content</param>
        /// <param name="txtBoxControl">the textbox control to be enabled when the actual content is empty or null</param>
        private void EnableTextBox(string content, Control labelControl, Control txtBoxControl)
        {
            if (string.IsNullOrEmpty(content))
            {
                // Copies the empty or null content into the text box, so the user starts with a
                // blank field.
                txtBoxControl.Text = content;
                labelControl.Visible = false;
                txtBoxControl.Visible = true;
            }
            else
            {
                labelControl.Text = content;
                labelControl.Visible = true;
                txtBoxControl.Visible = false;
            }
        }

        #endregion

        #region Validation Functions

        /// <summary>
        /// This function validates inputs.
        /// </summary>
        /// <returns>Return true if all the inputs are valid, false otherwise.</returns>
        private bool ValidatePage()
        {
            // Hidden text boxes count as valid because their value comes from the imported label.
            // Province has no text box, so an empty imported province keeps the page invalid
            // whatever the user types.
            if (IsValid(txtCompanyName) && IsValid(txtAddress1) && IsValid(txtCity)
             && IsValid(txtPostCode) && IsValid(txtCountry) && IsValid(txtPhone)
             && lblProvinceValue?.Text?.Length > 0)
            {
                mcError.Visible = false;
                this.NextButtonEnabled = ButtonState.Enabled;
            }
            else
            {
                // If the company Address is null -> then show the error
                mcError.Message = "#Message_CompanyInfoMissing#";
                mcError.Visible = true;
                this.NextButtonEnabled = ButtonState.Disabled;
            }

            // Validity is taken from the error toast's visibility, so the toast must be shown or
            // hidden before this point for the event and the return value to agree.
            ValidInfoEventArgs eventArgs = new ValidInfoEventArgs(!this.mcError.Visible);
            this.OnValidate(eventArgs);

            return !this.mcError.Visible;
        }

        /// <summary>
        /// This function checks if the textbox is valid or not.
        /// </summary>
        /// <param name="textBox">the textbox control to be validated</param>
        /// <returns>return whether this textbox is valid or not</returns>
        private bool IsValid(WarningTextBoxControl textBox)
        {
            // A visible box needs both non-empty text and no error flag; the flag alone is not
            // enough, because the load step sets it without trimming.
            return !textBox.Visible ||
                  (textBox.Visible &&
                  !string.IsNullOrEmpty(textBox.Text) && !textBox.InputHasError);
        }

        #endregion

        #region Update Functions
        /// <summary>
        /// Update the address.
        /// </summary>
        private void UpdateAddress()
        {
            _model.CompanyName = txtCompanyName.Visible ? txtCompanyName.Text : lblCompanyNameValue.Text;
            _model.Address1 = txtAddress1.Visible ? txtAddress1.Text : lblAddressValue.Text;
            _model.Address2 = txtAddress2.Visible ? txtAddress2.Text : lblAddress2Value.Text;
            _model.City = txtCity.Visible ? txtCity.Text : lblCityValue.Text;
            _model.PostCode = txtPostCode.Visible ? txtPostCode.Text : lblPostCodeValue.Text;
            // With the country label shown, ISOCountry is overwritten with the label text,
            // replacing the region name chosen in SetModel.
            _model.ISOCountry = txtCountry.Visible ? txtCountry.Text : lblCountryValue.Text;
            _model.Phone = txtPhone.Visible ? txtPhone.Text : lblPhoneValue.Text;
            _model.Province = lblProvinceValue.Text;
        }
        #endregion
    }
}
