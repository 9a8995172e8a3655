/*
 * Fills a read-only wizard page with a company summary: its name, base currency, four key dates
 * and active/total counts for five record types. OnPageBegin calls DisplayCompanyDetails, which
 * reuses the saved PAGE_SETTING1 content when there is any. Otherwise, for the one target checked
 * there, it scans the company record and builds _model through SetModel. GetContent hands _model
 * to the wizard, and ResetPage clears it so the next visit scans and builds it again. Every figure
 * comes from the shared RecordsScanner.Instance, which is read again on each visit.
 */
using Sage.CA.ZALVADOR.S50.Migration.Common.Extensions;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.Migration.Wizard;
using System;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    /// <summary>
    /// Sage50CA Company Setting page
    /// </summary>
    public class S50CACompanySettingPage : MigrationPage
    {
        /// <summary>
        /// Set only by SetModel and cleared by ResetPage. It stays null until a company record has
        /// been scanned and turned into a model.
        /// </summary>
        private S50CACompanySettingsModel _model;

        public S50CACompanySettingPage()
        {
            InitializeComponent();

            // The model built in SetModel copies this name into its own PageName.
            PageName = "S50CACompanySettingPage";
            PageTitle = "#CompanySettingPage_PageTitle#";
        }

        public override void OnPageBegin()
        {
            // The base setup runs first. The labels are then filled again on every visit, so their
            // dates and counts match the scanner's current data.
            base.OnPageBegin();
            DisplayCompanyDetails();
        }

        /// <summary>
        /// When the details came from saved PAGE_SETTING1 content, no new model is built, and this
        /// returns whatever _model this page last set, which may be null.
        /// </summary>
        public override Sage.UK.ZALVADOR.S50.Migration.Common.Contracts.IPageContent GetContent()
        {
            return _model;
        }

        /// <summary>
        /// Clears contents of the fields
        /// </summary>
        public void ResetPage()
        {
            // Only the model is dropped; the labels keep their text until DisplayCompanyDetails
            // fills them again.
            _model = null;
        }

        /// <summary>
        /// Displays the company details in the controls
        /// </summary>
        private void DisplayCompanyDetails()
        {
            // Null on a visit before any content is saved, and also when the saved content is some
            // other type, because "as" gives null then.
            var model = Handler.Contents.PageContent(S50PageName.PAGE_SETTING1) as S50CACompanySettingsModel;

            // The company name row is shown only when the welcome page's target plugin short name
            // equals the "PluginShortName_PELRERA" resource string; for any other target both name
            // labels stay hidden.
            bool blsOtherSageData = ResourceUtil.GetString("PluginShortName_PELRERA").Equals((Handler.Contents.PageContent(S50PageName.PAGE_WELCOME) as WelcomeModel).TargetPluginShortName);

            // Visibility is set again on every visit, so a change of target on the welcome page
            // hides the row again.
            lblCompanyName.Visible = blsOtherSageData;
            lblCompanyNameValue.Visible = blsOtherSageData;

            // The company record is scanned and a model built only for that target and only once.
            // Later visits reuse the saved PAGE_SETTING1 content, and for other targets that saved
            // model is expected to exist already.
            if (blsOtherSageData && model == null)
            {
                // get entity for company details
                S50CompanyRecord pCompany = null;
                // A failed parse or a missing company leaves every value label as it was, so the
                // page shows no details instead of failing.
                if (RecordsScanner.Instance.ScanCompany(ref pCompany) == PreScan.ParseFailed || pCompany == null) return;

                // set the model for saving
                this.SetModel(pCompany);
                // From here on both sources, saved or freshly built, go through the same variable,
                // so the rest of the method does not care where the model came from.
                model = _model;

                // Only this path sets the name. When the saved model is reused, the label keeps
                // whatever text it already has.
                lblCompanyNameValue.Text = model.CompanyName;
            }

            // get Date Format
            S50CompanyOth oth = null;
            RecordsScanner.Instance.GetSingleEntity<S50CompanyOth>(ref oth);
            // -1 is passed on when the company options record cannot be read, so the date format
            // helper is always called with a value.
            var index = oth?.ShortDateFormatIndex ?? -1;
            var separatorIndex = oth?.ShortSeparatorIndex ?? -1;

            // Shown as code and name, for example "CAD - " followed by the native currency name
            // from the first region that uses CAD.
            lblBaseCurrValue.Text = model.ISOBaseCurrency + " - " + GetCurrencyName(model.ISOBaseCurrency);
            // All four dates use one format string, built from the same two option indexes, so
            // they always look alike on the page.
            lblFinancialYrStDtValue.Text = model.FiscalStartDate.ToString(Utility.GetShortDateFormat(index, separatorIndex));
            lblYearEndDtValue.Text = model.FiscalEndDate.ToString(Utility.GetShortDateFormat(index, separatorIndex));
            lblCurrSessionDtValue.Text = model.SessionDate.ToString(Utility.GetShortDateFormat(index, separatorIndex));
            lblLatestTransDtValue.Text = model.LastTransDate.ToString(Utility.GetShortDateFormat(index, separatorIndex));
            // Each count is shown as active over total, so 12 active of 15 customers appears as
            // "12 / 15".
            lblCustomersValue.Text = RecordsScanner.Instance.GetDataCounts<S50Customer>(true).ToString() + " / " + RecordsScanner.Instance.GetDataCounts<S50Customer>(false).ToString();
            // Suppliers are counted from S50Vendor records and accounts from S50NominalAccount
            // records. Each row makes two count calls: true for active records and false for all
            // of them.
            lblSuppliersValue.Text = RecordsScanner.Instance.GetDataCounts<S50Vendor>(true).ToString() + " / " + RecordsScanner.Instance.GetDataCounts<S50Vendor>(false).ToString();
            lblAccountsValue.Text = RecordsScanner.Instance.GetDataCounts<S50NominalAccount>(true).ToString() + " / " + RecordsScanner.Instance.GetDataCounts<S50NominalAccount>(false).ToString();
            lblInventoryValue.Text = RecordsScanner.Instance.GetDataCounts<S50Inventory>(true).ToString() + " / " + RecordsScanner.Instance.GetDataCounts<S50Inventory>(false).ToString();
            lblEmployeesValue.Text = RecordsScanner.Instance.GetDataCounts<S50Employee>(true).ToString() + " / " + RecordsScanner.Instance.GetDataCounts<S50Employee>(false).ToString();
        }

        /// <summary>
        /// Sets the model of the page.
        /// </summary>
        /// <param name="company"></param>
        private void SetModel(S50CompanyRecord company)
        {
            // A null record leaves any earlier _model unchanged. The model stores the fiscal start
            // month counted from zero, so a fiscal year that starts on April 1 gives
            // FinancialYearMonth 3, and FinancialYearYear is that date's year.
            if (company == null) return;

            // The current region is the fallback only when the company has no country. A country
            // that matches no region gives null here, and the model then uses "CA".
            var country = System.Globalization.RegionInfo.CurrentRegion;
            // A null or empty country skips the region search and keeps the current region.
            if (!string.IsNullOrEmpty(company.Country))
            {
                // The match is a substring test on the region's English name, so the first
                // specific culture whose region name contains the stored text wins; a short or
                // partial value can match more than one region.
                country = System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)
                        .Select(x => new System.Globalization.RegionInfo(x.Name))
                        .FirstOrDefault(region => region.EnglishName.Contains(company.Country));
            }
            // The fiscal, session and last transaction dates are read with .Value, so a record
            // with any of them unset throws here.
            _model = new S50CACompanySettingsModel()
            {
                CompanyName = company.Name ?? String.Empty,
                FinancialYearMonth = company.FiscalStartDate.Value.Month - 1,
                FinancialYearYear = company.FiscalStartDate.Value.Year,
                ISOCountry = country == null ? "CA" : country.TwoLetterISORegionName,
                ISOBaseCurrency = Utility.CorrectBaseCurrCode(company.BaseCurrCode),
                FiscalStartDate = company.FiscalStartDate.Value,
                FiscalEndDate = company.FiscalEndDate.Value,
                SessionDate = company.SessionDate.Value,
                LastTransDate = company.LastTransDate.Value,
                PageName = this.PageName
            };
        }

        /// <summary>
        /// An empty value hides the label and shows the text box for entry; otherwise the value is
        /// shown read-only and the text box is hidden.
        /// </summary>
        private void EnableTextBox(string content, Control labelControl, Control txtBoxControl)
        {
            // Null and empty are both treated as missing. When the label is hidden, its old text
            // is left in place.
            if (string.IsNullOrEmpty(content))
            {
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

        /// <summary>
        /// Returns Currency Name for a give ISO Currency
        /// </summary>
        /// <param name="ISOCurrencySymbol"></param>
        /// <returns></returns>
        private string GetCurrencyName(string ISOCurrencySymbol)
        {
            // The current thread culture is checked first so the common case avoids building a
            // region for every specific culture.
            var currentRegion = new System.Globalization.RegionInfo(System.Threading.Thread.CurrentThread.CurrentCulture.LCID);
            // The test is an exact, case-sensitive string match. If neither the current region nor
            // any specific culture uses the code, the method returns null, and the caller's text
            // then shows only the code and the dash, for example "XYZ - ".
            if (currentRegion.ISOCurrencySymbol == ISOCurrencySymbol)
            {
                return currentRegion.CurrencyNativeName;
            }

            // Currency Code can't be used to create RegionInfo directly
            return System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)
                .Select(x => new System.Globalization.RegionInfo(x.Name))
                .Where(ri => ri != null && ri.ISOCurrencySymbol == ISOCurrencySymbol)
                .Select(ri => ri.CurrencyNativeName)
                .FirstOrDefault();
        }

        #region Designer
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
            // The base disposal runs whether or not there is a components container, and it
            // releases the controls this page holds.
            base.Dispose(disposing);
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.panel1 = new System.Windows.Forms.Panel();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblDivider2 = new System.Windows.Forms.Label();
            this.lblDivider1 = new System.Windows.Forms.Label();
            this.lblHdrCurrencyDates = new System.Windows.Forms.Label();
            this.lblHdrActiveTotal = new System.Windows.Forms.Label();
            this.lblHdrRecord = new System.Windows.Forms.Label();
            this.lblLatestTransDtValue = new System.Windows.Forms.Label();
            this.lblLatestTransDt = new System.Windows.Forms.Label();
            this.lblCurrSessionDtValue = new System.Windows.Forms.Label();
            this.lblYearEndDtValue = new System.Windows.Forms.Label();
            this.lblFinancialYrStDtValue = new System.Windows.Forms.Label();
            this.lblCustomersValue = new System.Windows.Forms.Label();
            this.lblCurrSessionDt = new System.Windows.Forms.Label();
            this.lblYearEndDt = new System.Windows.Forms.Label();
            this.lblFinancialYrStDt = new System.Windows.Forms.Label();
            this.lblBaseCurr = new System.Windows.Forms.Label();
            this.lblEmployees = new System.Windows.Forms.Label();
            this.lblInventory = new System.Windows.Forms.Label();
            this.lblAccounts = new System.Windows.Forms.Label();
            this.lblCustomers = new System.Windows.Forms.Label();
            this.lblSuppliers = new System.Windows.Forms.Label();
            this.lblBaseCurrValue = new System.Windows.Forms.Label();
            this.lblEmployeesValue = new System.Windows.Forms.Label();
            this.lblAccountsValue = new System.Windows.Forms.Label();
            this.lblSuppliersValue = new System.Windows.Forms.Label();
            this.lblInventoryValue = new System.Windows.Forms.Label();
            this.lblInstruction = new System.Windows.Forms.Label();
            this.lblCompanyName = new System.Windows.Forms.Label();
            this.lblCompanyNameValue = new System.Windows.Forms.Label();
            this.panel1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.None)));
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.lblCompanyNameValue);
            this.panel1.Controls.Add(this.lblCompanyName);
            this.panel1.Controls.Add(this.groupBox1);
            this.panel1.Controls.Add(this.lblInstruction);
            this.panel1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(767, 370);
            this.panel1.TabIndex = 0;
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.None)));
            this.groupBox1.Controls.Add(this.lblDivider2);
            this.groupBox1.Controls.Add(this.lblDivider1);
            this.groupBox1.Controls.Add(this.lblHdrCurrencyDates);
            this.groupBox1.Controls.Add(this.lblHdrActiveTotal);
            this.groupBox1.Controls.Add(this.lblHdrRecord);
            this.groupBox1.Controls.Add(this.lblLatestTransDtValue);
            this.groupBox1.Controls.Add(this.lblLatestTransDt);
            this.groupBox1.Controls.Add(this.lblCurrSessionDtValue);
            this.groupBox1.Controls.Add(this.lblYearEndDtValue);
            this.groupBox1.Controls.Add(this.lblFinancialYrStDtValue);
            this.groupBox1.Controls.Add(this.lblCustomersValue);
            this.groupBox1.Controls.Add(this.lblCurrSessionDt);
            this.groupBox1.Controls.Add(this.lblYearEndDt);
            this.groupBox1.Controls.Add(this.lblFinancialYrStDt);
            this.groupBox1.Controls.Add(this.lblBaseCurr);
            this.groupBox1.Controls.Add(this.lblEmployees);
            this.groupBox1.Controls.Add(this.lblInventory);
            this.groupBox1.Controls.Add(this.lblAccounts);
            this.groupBox1.Controls.Add(this.lblCustomers);
            this.groupBox1.Controls.Add(this.lblSuppliers);
            this.groupBox1.Controls.Add(this.lblBaseCurrValue);
            this.groupBox1.Controls.Add(this.lblEmployeesValue);
            this.groupBox1.Controls.Add(this.lblAccountsValue);
            this.groupBox1.Controls.Add(this.lblSuppliersValue);
            this.groupBox1.Controls.Add(this.lblInventoryValue);
            this.groupBox1.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.groupBox1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.groupBox1.Location = new System.Drawing.Point(21, 45);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(715, 186);
            this.groupBox1.TabIndex = 135;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "#CompanySettingPage_CompanyDetails#";
            // 
            // lblDivider2
            // 
            this.lblDivider2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblDivider2.Location = new System.Drawing.Point(341, 55);
            this.lblDivider2.Name = "lblDivider2";
            this.lblDivider2.Size = new System.Drawing.Size(350, 2);
            this.lblDivider2.TabIndex = 40;
            // 
            // lblDivider1
            // 
            this.lblDivider1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblDivider1.Location = new System.Drawing.Point(30, 55);
            this.lblDivider1.Name = "lblDivider1";
            this.lblDivider1.Size = new System.Drawing.Size(233, 2);
            this.lblDivider1.TabIndex = 39;
            // 
            // lblHdrCurrencyDates
            // 
            this.lblHdrCurrencyDates.AutoSize = true;
            this.lblHdrCurrencyDates.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblHdrCurrencyDates.Location = new System.Drawing.Point(341, 33);
            this.lblHdrCurrencyDates.Name = "lblHdrCurrencyDates";
            this.lblHdrCurrencyDates.Size = new System.Drawing.Size(227, 15);
            this.lblHdrCurrencyDates.TabIndex = 38;
            this.lblHdrCurrencyDates.Text = "#CompanySettingPage_CurrencyDates#";
            // 
            // lblHdrActiveTotal
            // 
            this.lblHdrActiveTotal.AutoSize = true;
            this.lblHdrActiveTotal.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblHdrActiveTotal.Location = new System.Drawing.Point(166, 33);
            this.lblHdrActiveTotal.Name = "lblHdrActiveTotal";
            this.lblHdrActiveTotal.Size = new System.Drawing.Size(208, 15);
            this.lblHdrActiveTotal.TabIndex = 37;
            this.lblHdrActiveTotal.Text = "#CompanySettingPage_ActiveTotal#";
            // 
            // lblHdrRecord
            // 
            this.lblHdrRecord.AutoSize = true;
            this.lblHdrRecord.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblHdrRecord.Location = new System.Drawing.Point(34, 33);
            this.lblHdrRecord.Name = "lblHdrRecord";
            this.lblHdrRecord.Size = new System.Drawing.Size(185, 15);
            this.lblHdrRecord.TabIndex = 36;
            this.lblHdrRecord.Text = "#CompanySettingPage_Record#";
            // 
            // lblLatestTransDtValue
            // 
            this.lblLatestTransDtValue.AutoSize = true;
            this.lblLatestTransDtValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblLatestTransDtValue.Location = new System.Drawing.Point(562, 156);
            this.lblLatestTransDtValue.Name = "lblLatestTransDtValue";
            this.lblLatestTransDtValue.Size = new System.Drawing.Size(0, 15);
            this.lblLatestTransDtValue.TabIndex = 35;
            // 
            // lblLatestTransDt
            // 
            this.lblLatestTransDt.AutoSize = true;
            this.lblLatestTransDt.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblLatestTransDt.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblLatestTransDt.Location = new System.Drawing.Point(341, 156);
            this.lblLatestTransDt.Name = "lblLatestTransDt";
            this.lblLatestTransDt.Size = new System.Drawing.Size(223, 15);
            this.lblLatestTransDt.TabIndex = 34;
            this.lblLatestTransDt.Text = "#CompanySettingPage_LatestTransDate#";
            // 
            // lblCurrSessionDtValue
            // 
            this.lblCurrSessionDtValue.AutoSize = true;
            this.lblCurrSessionDtValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblCurrSessionDtValue.Location = new System.Drawing.Point(562, 134);
            this.lblCurrSessionDtValue.Name = "lblCurrSessionDtValue";
            this.lblCurrSessionDtValue.Size = new System.Drawing.Size(0, 15);
            this.lblCurrSessionDtValue.TabIndex = 31;
            // 
            // lblYearEndDtValue
            // 
            this.lblYearEndDtValue.AutoSize = true;
            this.lblYearEndDtValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblYearEndDtValue.Location = new System.Drawing.Point(562, 112);
            this.lblYearEndDtValue.Name = "lblYearEndDtValue";
            this.lblYearEndDtValue.Size = new System.Drawing.Size(0, 15);
            this.lblYearEndDtValue.TabIndex = 30;
            // 
            // lblFinancialYrStDtValue
            // 
            this.lblFinancialYrStDtValue.AutoSize = true;
            this.lblFinancialYrStDtValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblFinancialYrStDtValue.Location = new System.Drawing.Point(562, 90);
            this.lblFinancialYrStDtValue.Name = "lblFinancialYrStDtValue";
            this.lblFinancialYrStDtValue.Size = new System.Drawing.Size(0, 15);
            this.lblFinancialYrStDtValue.TabIndex = 28;
            // 
            // lblCustomersValue
            // 
            this.lblCustomersValue.AutoSize = true;
            this.lblCustomersValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblCustomersValue.Location = new System.Drawing.Point(166, 68);
            this.lblCustomersValue.Name = "lblCustomersValue";
            this.lblCustomersValue.Size = new System.Drawing.Size(0, 15);
            this.lblCustomersValue.TabIndex = 26;
            // 
            // lblCurrSessionDt
            // 
            this.lblCurrSessionDt.AutoSize = true;
            this.lblCurrSessionDt.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblCurrSessionDt.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCurrSessionDt.Location = new System.Drawing.Point(341, 134);
            this.lblCurrSessionDt.Name = "lblCurrSessionDt";
            this.lblCurrSessionDt.Size = new System.Drawing.Size(244, 15);
            this.lblCurrSessionDt.TabIndex = 25;
            this.lblCurrSessionDt.Text = "#CompanySettingPage_CurrentSessionDate#";
            // 
            // lblYearEndDt
            // 
            this.lblYearEndDt.AutoSize = true;
            this.lblYearEndDt.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblYearEndDt.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblYearEndDt.Location = new System.Drawing.Point(341, 112);
            this.lblYearEndDt.Name = "lblYearEndDt";
            this.lblYearEndDt.Size = new System.Drawing.Size(207, 15);
            this.lblYearEndDt.TabIndex = 24;
            this.lblYearEndDt.Text = "#CompanySettingPage_YearEndDate#";
            // 
            // lblFinancialYrStDt
            // 
            this.lblFinancialYrStDt.AutoSize = true;
            this.lblFinancialYrStDt.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblFinancialYrStDt.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblFinancialYrStDt.Location = new System.Drawing.Point(341, 90);
            this.lblFinancialYrStDt.Name = "lblFinancialYrStDt";
            this.lblFinancialYrStDt.Size = new System.Drawing.Size(258, 15);
            this.lblFinancialYrStDt.TabIndex = 22;
            this.lblFinancialYrStDt.Text = "#CompanySettingPage_FinancialYearStartDate#";
            // 
            // lblBaseCurr
            // 
            this.lblBaseCurr.AutoSize = true;
            this.lblBaseCurr.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblBaseCurr.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblBaseCurr.Location = new System.Drawing.Point(341, 68);
            this.lblBaseCurr.Name = "lblBaseCurr";
            this.lblBaseCurr.Size = new System.Drawing.Size(213, 15);
            this.lblBaseCurr.TabIndex = 21;
            this.lblBaseCurr.Text = "#CompanySettingPage_BaseCurrency#";
            // 
            // lblEmployees
            // 
            this.lblEmployees.AutoSize = true;
            this.lblEmployees.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblEmployees.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblEmployees.Location = new System.Drawing.Point(30, 156);
            this.lblEmployees.Name = "lblEmployees";
            this.lblEmployees.Size = new System.Drawing.Size(198, 15);
            this.lblEmployees.TabIndex = 19;
            this.lblEmployees.Text = "#CompanySettingPage_Employees#";
            // 
            // lblInventory
            // 
            this.lblInventory.AutoSize = true;
            this.lblInventory.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblInventory.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblInventory.Location = new System.Drawing.Point(30, 134);
            this.lblInventory.Name = "lblInventory";
            this.lblInventory.Size = new System.Drawing.Size(191, 15);
            this.lblInventory.TabIndex = 18;
            this.lblInventory.Text = "#CompanySettingPage_Inventory#";
            // 
            // lblAccounts
            // 
            this.lblAccounts.AutoSize = true;
            this.lblAccounts.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblAccounts.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblAccounts.Location = new System.Drawing.Point(30, 112);
            this.lblAccounts.Name = "lblAccounts";
            this.lblAccounts.Size = new System.Drawing.Size(191, 15);
            this.lblAccounts.TabIndex = 17;
            this.lblAccounts.Text = "#CompanySettingPage_Accounts#";
            // 
            // lblCustomers
            // 
            this.lblCustomers.AutoSize = true;
            this.lblCustomers.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblCustomers.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCustomers.Location = new System.Drawing.Point(30, 68);
            this.lblCustomers.Name = "lblCustomers";
            this.lblCustomers.Size = new System.Drawing.Size(198, 15);
            this.lblCustomers.TabIndex = 14;
            this.lblCustomers.Text = "#CompanySettingPage_Customers#";
            // 
            // lblSuppliers
            // 
            this.lblSuppliers.AutoSize = true;
            this.lblSuppliers.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblSuppliers.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblSuppliers.Location = new System.Drawing.Point(30, 90);
            this.lblSuppliers.Name = "lblSuppliers";
            this.lblSuppliers.Size = new System.Drawing.Size(189, 15);
            this.lblSuppliers.TabIndex = 15;
            this.lblSuppliers.Text = "#CompanySettingPage_Suppliers#";
            // 
            // lblBaseCurrValue
            // 
            this.lblBaseCurrValue.AutoSize = true;
            this.lblBaseCurrValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblBaseCurrValue.Location = new System.Drawing.Point(562, 68);
            this.lblBaseCurrValue.Name = "lblBaseCurrValue";
            this.lblBaseCurrValue.Size = new System.Drawing.Size(0, 15);
            this.lblBaseCurrValue.TabIndex = 10;
            // 
            // lblEmployeesValue
            // 
            this.lblEmployeesValue.AutoSize = true;
            this.lblEmployeesValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblEmployeesValue.Location = new System.Drawing.Point(166, 156);
            this.lblEmployeesValue.Name = "lblEmployeesValue";
            this.lblEmployeesValue.Size = new System.Drawing.Size(0, 15);
            this.lblEmployeesValue.TabIndex = 9;
            // 
            // lblAccountsValue
            // 
            this.lblAccountsValue.AutoSize = true;
            this.lblAccountsValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblAccountsValue.Location = new System.Drawing.Point(166, 112);
            this.lblAccountsValue.Name = "lblAccountsValue";
            this.lblAccountsValue.Size = new System.Drawing.Size(0, 15);
            this.lblAccountsValue.TabIndex = 6;
            // 
            // lblSuppliersValue
            // 
            this.lblSuppliersValue.AutoSize = true;
            this.lblSuppliersValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblSuppliersValue.Location = new System.Drawing.Point(166, 90);
            this.lblSuppliersValue.Name = "lblSuppliersValue";
            this.lblSuppliersValue.Size = new System.Drawing.Size(0, 15);
            this.lblSuppliersValue.TabIndex = 8;
            // 
            // lblInventoryValue
            // 
            this.lblInventoryValue.AutoSize = true;
            this.lblInventoryValue.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblInventoryValue.Location = new System.Drawing.Point(166, 134);
            this.lblInventoryValue.Name = "lblInventoryValue";
            this.lblInventoryValue.Size = new System.Drawing.Size(0, 15);
            this.lblInventoryValue.TabIndex = 7;
            // 
            // lblInstruction
            // 
            this.lblInstruction.AutoSize = true;
            this.lblInstruction.Location = new System.Drawing.Point(17, 0);
            this.lblInstruction.Name = "lblInstruction";
            this.lblInstruction.Size = new System.Drawing.Size(166, 15);
            this.lblInstruction.TabIndex = 136;
            this.lblInstruction.Text = "#CompanySettingPage_Intro#";
            // 
            // lblCompanyName
            // 
            this.lblCompanyName.AutoSize = true;
            this.lblCompanyName.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold);
            this.lblCompanyName.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(22)))), ((int)(((byte)(25)))), ((int)(((byte)(30)))));
            this.lblCompanyName.Location = new System.Drawing.Point(21, 25);
            this.lblCompanyName.Name = "lblCompanyName";
            this.lblCompanyName.Size = new System.Drawing.Size(232, 15);
            this.lblCompanyName.TabIndex = 137;
            this.lblCompanyName.Text = "#CompanyAddressPage_CompanyName#";
            this.lblCompanyName.Visible = false;
            // 
            // lblCompanyNameValue
            // 
            this.lblCompanyNameValue.AutoSize = true;
            this.lblCompanyNameValue.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCompanyNameValue.Location = new System.Drawing.Point(170, 25);
            this.lblCompanyNameValue.Name = "lblCompanyNameValue";
            this.lblCompanyNameValue.Size = new System.Drawing.Size(0, 15);
            this.lblCompanyNameValue.TabIndex = 138;
            this.lblCompanyNameValue.Visible = false;
            // 
            // S50CACompanySettingPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.Name = "S50CACompanySettingPage";
            this.Size = new System.Drawing.Size(767, 370);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Holds the company name row, the instruction text and the details group. The group puts
        /// record counts in the left columns and currency and dates in the right columns.
        /// </summary>
        private Panel panel1;
        private System.Windows.Forms.GroupBox groupBox1;
        /// <summary>
        /// Each value label starts empty with zero width and AutoSize on, and gets its text only
        /// from DisplayCompanyDetails.
        /// </summary>
        private System.Windows.Forms.Label lblLatestTransDtValue;
        private System.Windows.Forms.Label lblLatestTransDt;
        private System.Windows.Forms.Label lblCurrSessionDtValue;
        private System.Windows.Forms.Label lblYearEndDtValue;
        private System.Windows.Forms.Label lblFinancialYrStDtValue;
        private System.Windows.Forms.Label lblCustomersValue;
        private System.Windows.Forms.Label lblCurrSessionDt;
        private System.Windows.Forms.Label lblYearEndDt;
        private System.Windows.Forms.Label lblFinancialYrStDt;
        private System.Windows.Forms.Label lblBaseCurr;
        private System.Windows.Forms.Label lblEmployees;
        private System.Windows.Forms.Label lblInventory;
        private System.Windows.Forms.Label lblAccounts;
        private System.Windows.Forms.Label lblCustomers;
        private System.Windows.Forms.Label lblSuppliers;
        private System.Windows.Forms.Label lblBaseCurrValue;
        private System.Windows.Forms.Label lblEmployeesValue;
        private System.Windows.Forms.Label lblAccountsValue;
        private System.Windows.Forms.Label lblSuppliersValue;
        private System.Windows.Forms.Label lblInventoryValue;
        private System.Windows.Forms.Label lblInstruction;
        private System.Windows.Forms.Label lblDivider2;
        private System.Windows.Forms.Label lblDivider1;
        private System.Windows.Forms.Label lblHdrCurrencyDates;
        private System.Windows.Forms.Label lblHdrActiveTotal;
        private System.Windows.Forms.Label lblHdrRecord;
        /// <summary>
        /// Both name labels start hidden in the designer, and only DisplayCompanyDetails can make
        /// them visible.
        /// </summary>
        private System.Windows.Forms.Label lblCompanyName;
        private System.Windows.Forms.Label lblCompanyNameValue;
    }
}
