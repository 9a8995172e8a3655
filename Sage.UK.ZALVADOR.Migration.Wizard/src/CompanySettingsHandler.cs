/*
 * Fills a WinForms settings panel from an ICompanySettingsProvider. ShowCompanySettings reads the
 * provider and writes each value into a control found by its Name anywhere beneath the panel.
 * Every helper goes through FindControl and does nothing when no control has that name, so one
 * missing control never stops the rest of the panel from being filled. The VAT return frequency is
 * turned into a combo index; when it is locked, the combo's text is copied into a separate text
 * control shown in its place. Company statistics are written last, and only when the provider has
 * metadata.
 */
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class CompanySettingsHandler
    {
        private readonly ICompanySettingsProvider _companySettings;
        private readonly Panel _settingsPanel;

        /// <summary>
        /// Neither argument is checked. settingsPanel must be non-null before ShowCompanySettings
        /// runs, because FindControl reads its Name, while a null provider just makes
        /// ShowCompanySettings return without touching the panel.
        /// </summary>
        public CompanySettingsHandler(Panel settingsPanel, ICompanySettingsProvider companySettings)
        {
            _settingsPanel = settingsPanel;
            _companySettings = companySettings;
        }

        public void ShowCompanySettings()
        {
            if (_companySettings == null) return;
            SetTextValue("companyNameValueLabel", _companySettings.CompanyName);
            SetTextValue("street1ValueLabel", _companySettings.CompanyStreet1);
            SetTextValue("street2ValueLabel", _companySettings.CompanyStreet2);
            SetTextValue("cityValueLabel", _companySettings.CompanyCity);
            SetTextValue("countyValueLabel", _companySettings.CompanyCounty);
            SetTextValue("postCodeValueLabel", _companySettings.CompanyPostCode);

            SetTextValue("vatRegistrationNumberTextBox", FullVATNumber);
            SetCheckBoxValue("vatRegisteredCheckBox", _companySettings.IsVatRegistered);
            // The combo has to be set before the branch below, because the locked case reads the
            // selected item's text back from it.
            SetTaxReturnComboValue("taxReturnFrequencyComboBox", _companySettings.VatReturnFrequency, _companySettings.VATReturnFrequencyLocked);
            if (_companySettings.VATReturnFrequencyLocked)
            {
                // Copies the combo's displayed text into taxReturnFrequencyText, so the locked
                // value is still shown while the disabled combo is hidden.
                SetTextValue("taxReturnFrequencyText", GetTextValue("taxReturnFrequencyComboBox"));
                ShowControl("taxReturnFrequencyComboBox", false);
                ShowControl("taxReturnFrequencyText", true);
            }
            else
            {
                ShowControl("taxReturnFrequencyComboBox", true);
                ShowControl("taxReturnFrequencyText", false);
            }

            // Builds a multi-line address in which blank parts are skipped, so a missing second
            // street line leaves no empty line.
            SetTextValues("fullAddressValueLabel", new[]
            {
                _companySettings.CompanyStreet1,
                _companySettings.CompanyStreet2,
                _companySettings.CompanyCity,
                _companySettings.CompanyCounty,
                _companySettings.CompanyPostCode,
            });

            // Without metadata, the count and last-transaction controls keep whatever text they
            // already had.
            if (_companySettings.MetaData == null) return;
            SetTextValue("customersValueLabel", _companySettings.MetaData.CustomerCount.ToStr());
            SetTextValue("suppliersValueLabel", _companySettings.MetaData.SupplierCount.ToStr());
            SetTextValue("productsValueLabel", _companySettings.MetaData.ProductCount.ToStr());
            SetTextValue("banksValueLabel", _companySettings.MetaData.BankCount.ToStr());
            SetTextValue("lastTransactionNumberValueLabel", _companySettings.MetaData.LastTransactionNumber.ToStr());
            SetTextValue("lastTransactionDateValueLabel", _companySettings.MetaData.LastTransactionDate.ToShortDateString());
        }

        /// <summary>
        /// Joins country and number with a hyphen, for example "GB" and "123" give "GB-123". A
        /// blank country gives just the number, with no leading hyphen.
        /// </summary>
        private string FullVATNumber
        {
            get
            {
                var ret = _companySettings.VatCountry;
                if (ret.IsBlank() == false) ret += "-";
                ret += _companySettings.VatNumber;
                return ret;
            }
        }

        private void SetTextValue(string controlName, string value)
        {
            Control ctl = FindControl(_settingsPanel, controlName);
            if (ctl != null) ctl.Text = value;
        }

        private string GetTextValue(string controlName)
        {
            Control ctl = FindControl(_settingsPanel, controlName);
            if (ctl != null) return ctl.Text;
            return string.Empty;
        }
        
        /// <summary>
        /// Writes the first non-whitespace value and appends each later one after a newline, so
        /// "A", "", "C" gives "A", newline, "C". If every value is blank the control's existing
        /// text is left as it is, not cleared.
        /// </summary>
        private void SetTextValues(string controlName, params string[] values)
        {
            Control ctl = FindControl(_settingsPanel, controlName);
            if (ctl != null)
            {
                var count = 0;
                foreach (var value in values)
                {
                    if (string.IsNullOrWhiteSpace(value) == false)
                    {
                        if (count++ == 0)
                        {
                            ctl.Text = value;
                        }
                        else
                        {
                            ctl.Text = ctl.Text + System.Environment.NewLine + value;
                        }
                    }
                }
            }
        }

        private void SetCheckBoxValue(string controlName, bool value)
        {
            Control ctl = FindControl(_settingsPanel, controlName);
            // A control with this name that is not a CheckBox throws InvalidCastException here.
            if (ctl != null) ((CheckBox) ctl).Checked = value;
        }

        private void SetTaxReturnComboValue(string controlName, string value, bool lockControl)
        {
            Control ctl = FindControl(_settingsPanel, controlName);
            // Casts to ComboBox and sets SelectedIndex, so the combo must hold at least six items,
            // since ComboIndexFromTaxFrequency can return up to 5. Locking only disables the
            // combo; it is never re-enabled here.
            if (ctl != null)
            {
                ((ComboBox) ctl).SelectedIndex = ComboIndexFromTaxFrequency(value);
                if (lockControl) ctl.Enabled = false;
            }
        }

        private void ShowControl(string showControlName, bool showIt)
        {
            Control ctl = FindControl(_settingsPanel, showControlName);
            if (ctl != null) ctl.Visible = showIt;
        }

        /// <summary>
        /// Several codes share one index: "2", "3" and "4" give 2, and "7", "8" and "9" give 1. Any
        /// unlisted code, including null, falls to index 5.
        /// </summary>
        private int ComboIndexFromTaxFrequency(string taxFrequency)
        {
            switch (taxFrequency)
            {
                case "1":
                    return 0;
                case "2":
                    return 2;
                case "3":
                    return 2;
                case "4":
                    return 2;
                case "7":
                    return 1;
                case "8":
                    return 1;
                case "9":
                    return 1;
                case "10":
                    return 3;
                case "11":
                    return 4;
                default:
                    return 5;
            }
        }

        /// <summary>
        /// Depth-first search that returns the parent itself when its Name matches, and otherwise
        /// the first match among its children in Controls order, or null. Select is lazy, so the
        /// search stops at the first child subtree that yields a match.
        /// </summary>
        private Control FindControl(Control parent, string name)
        {
            if (parent.Name == name) return parent;
            return parent.Controls.Cast<Control>().Select(ctl => FindControl(ctl, name)).FirstOrDefault(found => found != null);
        }

    }
}
