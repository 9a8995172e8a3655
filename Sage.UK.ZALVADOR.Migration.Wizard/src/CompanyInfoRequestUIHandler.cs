/*
 * Fills four combo boxes for a company's country, base currency, and financial-year month and
 * year, preselects defaults, and reads the choices back as codes and numbers. The constructor does
 * all the filling, so the combo boxes must already exist when it is called. Country and currency
 * entries are built as "CODE - English name" strings. The read-back properties take the code from
 * the first two or three characters of the displayed text. The month is exchanged as a zero-based
 * index.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class CompanyInfoRequestUIHandler
    {
        /// <summary>
        /// Combo boxes are supplied by the caller; this class fills and reads them but does not
        /// create them.
        /// </summary>
        private readonly ComboBox _cboCompanyISOCurrency;
        private readonly ComboBox _cboCompanyISOCountry;
        private readonly ComboBox _cboCompanyFinYearMonth;
        private readonly ComboBox _cboCompanyFinYearYear;

        /// <summary>
        /// A blank country or currency falls back to the current culture's region; a year of zero
        /// or less, or one outside the three offered, falls back to the current year.
        /// </summary>
        readonly string _defaultCompanyISOBaseCurrency;
        readonly string _defaultCompanyISOCountry;
        readonly int _defaultCompanyFinYearMonth;
        readonly int _defaultCompanyFinYearYear;

        public CompanyInfoRequestUIHandler(ComboBox cboCompanyISOCurrency, ComboBox cboCompanyISOCountry, ComboBox cboCompanyFinYearMonth, ComboBox cboCompanyFinYearYear, string defaultcompanyISOBaseCurrency, string defaultcompanyISOCountry, int defaultcompanyFinYearMonth, int defaultcompanyFinYearYear)
        {
            _cboCompanyISOCurrency = cboCompanyISOCurrency;
            _cboCompanyISOCountry = cboCompanyISOCountry;
            _cboCompanyFinYearMonth = cboCompanyFinYearMonth;
            _cboCompanyFinYearYear = cboCompanyFinYearYear;

            _defaultCompanyISOBaseCurrency = defaultcompanyISOBaseCurrency;
            _defaultCompanyISOCountry = defaultcompanyISOCountry;
            _defaultCompanyFinYearMonth = defaultcompanyFinYearMonth;
            _defaultCompanyFinYearYear = defaultcompanyFinYearYear;

            InitializeControls();
        }

        private void InitializeControls()
        {
            // Used only to supply defaults when the given country or currency is blank.
            var currentRegionInfo = new RegionInfo(CultureInfo.CurrentCulture.Name);
            // SortedSet drops duplicates, because several cultures share a region or currency
            // (en-US and es-US both give "US - United States"), and keeps entries sorted.
            var countries = new SortedSet<string>();
            var currencies = new SortedSet<string>();

            foreach (var culture in CultureInfo.GetCultures(CultureTypes.SpecificCultures)) {
                var regionInfo = new RegionInfo(culture.Name);

                var countryText = regionInfo.TwoLetterISORegionName + " - " + regionInfo.EnglishName;
                countries.Add(countryText);

                var currencyText = regionInfo.ISOCurrencySymbol + " - " + regionInfo.CurrencyEnglishName;
                currencies.Add(currencyText);
            }

            _cboCompanyISOCountry.Items.Clear();
            _cboCompanyISOCountry.Items.AddRange(countries.ToArray());
            var defaultISOCountry = string.IsNullOrWhiteSpace(_defaultCompanyISOCountry) ? currentRegionInfo.TwoLetterISORegionName : _defaultCompanyISOCountry;
            // Matches on the two-letter prefix only, so a default of "GB" selects "GB - United
            // Kingdom"; if nothing matches, the selection is left unchanged.
            SetComboBoxSelectedIndex(_cboCompanyISOCountry, value => value.Substring(0, 2).Equals(defaultISOCountry));

            _cboCompanyISOCurrency.Items.Clear();
            _cboCompanyISOCurrency.Items.AddRange(currencies.ToArray());
            var defaultISOCurrency = string.IsNullOrWhiteSpace(_defaultCompanyISOBaseCurrency) ? currentRegionInfo.ISOCurrencySymbol : _defaultCompanyISOBaseCurrency;
            // The first three characters are the ISO 4217 code, so the default must be a
            // three-letter code such as "EUR".
            SetComboBoxSelectedIndex(_cboCompanyISOCurrency, value => value.Substring(0, 3).Equals(defaultISOCurrency));

            InitialiseFinYearYear();
            InitialiseFinYearMonth();
        }

        /// <summary>
        /// Selects the first item whose text satisfies isMatch and stops; with no match,
        /// SelectedIndex stays as it was.
        /// </summary>
        private void SetComboBoxSelectedIndex(ComboBox comboBox, Func<string, bool> isMatch)
        {
            for (int i = 0; i < comboBox.Items.Count; i++) {
                if (isMatch(comboBox.Items[i].ToString())) {
                    comboBox.SelectedIndex = i;
                    break;
                }
            }
        }

        private void InitialiseFinYearMonth()
        {
            // InvariantInfo.MonthNames has 13 entries, the last one empty; removing the empty
            // entry leaves the 12 month names.
            var months = new HashSet<string>(DateTimeFormatInfo.InvariantInfo.MonthNames);
            months.Remove("");
            _cboCompanyFinYearMonth.Items.AddRange(months.ToArray());
            // The default month is used directly as a zero-based index into the names just added,
            // and CompanyFinYearMonth returns the same kind of index.
            _cboCompanyFinYearMonth.SelectedIndex = _defaultCompanyFinYearMonth;
        }

        private void InitialiseFinYearYear()
        {
            _cboCompanyFinYearYear.Items.Clear();
            // Only three years are offered, next, current and previous in that order, so index 1
            // is the current year.
            _cboCompanyFinYearYear.Items.Add((DateTime.Now.Year + 1).ToStr());
            _cboCompanyFinYearYear.Items.Add((DateTime.Now.Year).ToStr());
            _cboCompanyFinYearYear.Items.Add((DateTime.Now.Year - 1).ToStr());

            if (_defaultCompanyFinYearYear > 0) {
                for (var i = 0; i < _cboCompanyFinYearYear.Items.Count; ++i) {
                    if (_cboCompanyFinYearYear.Items[i].ToString().Equals(_defaultCompanyFinYearYear.ToStr())) {
                        _cboCompanyFinYearYear.SelectedIndex = i;
                        return;
                    }
                }
            }

            // Reached when the default is zero or less or is not one of the three years listed.
            _cboCompanyFinYearYear.SelectedIndex = 1;
        }


        public string CompanyISOCurrency
        {
            // Takes the code part of the entry, so "EUR - Euro" gives "EUR"; the displayed text
            // needs at least three characters.
            get { return _cboCompanyISOCurrency.Text.Substring(0, 3); }
        }

        public string CompanyISOCountry
        {
            get { return _cboCompanyISOCountry.Text.Substring(0, 2); }
        }

        public int CompanyFinYearMonth
        {
            get { return _cboCompanyFinYearMonth.SelectedIndex; }
        }

        public int CompanyFinYearYear
        {
            // Parses the displayed year text, which InitialiseFinYearYear fills with whole-number
            // years.
            get { return Convert.ToInt32(_cboCompanyFinYearYear.Text); }
        }
    }
}
