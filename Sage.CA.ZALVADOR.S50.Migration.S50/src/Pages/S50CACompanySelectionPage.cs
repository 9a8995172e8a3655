/*
 * Lets the user pick a company data file with a .SAI extension and passes its path on to the
 * migration wizard. Browsing or typing updates the text box. Its change handler clears the
 * settings, mapping and option pages built from an earlier file and refreshes the error label. On
 * Next, a passing validation resets the converter mappers, the record scanner and the connection,
 * then starts a connection to the new file and moves on. GetContent rebuilds the model from the
 * text box on each call, so it reflects the current text.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Control = System.Windows.Forms.Control;
using TextBox = System.Windows.Forms.TextBox;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
	public class S50CACompanySelectionPage : MigrationPage
	{
		private Label lblBrowse;
		private TextBox txtCompanyBrowse;
		private Label lblHeader;
		private Label lblError;
		private Button btnBrowse;

		private void InitializeComponent()
		{
			this.lblBrowse = new System.Windows.Forms.Label();
			this.txtCompanyBrowse = new System.Windows.Forms.TextBox();
			this.btnBrowse = new System.Windows.Forms.Button();
			this.lblHeader = new System.Windows.Forms.Label();
			this.lblError = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// lblBrowse
			// 
			this.lblBrowse.AutoSize = true;
			this.lblBrowse.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblBrowse.Location = new System.Drawing.Point(16, 65);
			this.lblBrowse.Name = "lblBrowse";
			this.lblBrowse.Size = new System.Drawing.Size(219, 15);
			this.lblBrowse.TabIndex = 2;
			this.lblBrowse.Text = "#SelectCompanyPage_BrowseFileLabel#";
			// 
			// txtCompanyBrowse
			// 
			this.txtCompanyBrowse.BackColor = System.Drawing.Color.White;
			this.txtCompanyBrowse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.txtCompanyBrowse.Font = new System.Drawing.Font("Segoe UI", 9F);
			this.txtCompanyBrowse.ForeColor = System.Drawing.Color.Black;
			this.txtCompanyBrowse.Location = new System.Drawing.Point(20, 89);
			this.txtCompanyBrowse.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
			this.txtCompanyBrowse.Name = "txtCompanyBrowse";
			this.txtCompanyBrowse.Size = new System.Drawing.Size(641, 23);
			this.txtCompanyBrowse.TabIndex = 8;
			this.txtCompanyBrowse.TabStop = false;
			this.txtCompanyBrowse.TextChanged += new System.EventHandler(this.txtCompanyBrowse_TextChanged);
			// 
			// btnBrowse
			// 
			this.btnBrowse.AutoEllipsis = true;
			this.btnBrowse.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(37)))), ((int)(((byte)(91)))), ((int)(((byte)(199)))));
			this.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.btnBrowse.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.btnBrowse.ForeColor = System.Drawing.Color.White;
			this.btnBrowse.Location = new System.Drawing.Point(667, 89);
			this.btnBrowse.Name = "btnBrowse";
			this.btnBrowse.Size = new System.Drawing.Size(90, 25);
			this.btnBrowse.TabIndex = 9;
			this.btnBrowse.Text = "#Button_Browse#";
			this.btnBrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			this.btnBrowse.UseVisualStyleBackColor = false;
			this.btnBrowse.Click += new System.EventHandler(this.btnBrowse_Click);
			// 
			// lblHeader
			// 
			this.lblHeader.AutoSize = true;
			this.lblHeader.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblHeader.Location = new System.Drawing.Point(16, 28);
			this.lblHeader.Name = "lblHeader";
			this.lblHeader.Size = new System.Drawing.Size(160, 15);
			this.lblHeader.TabIndex = 10;
			this.lblHeader.Text = "#SelectCompanyPage_Intro#";
			// 
			// lblError
			// 
			this.lblError.AutoSize = true;
			this.lblError.ForeColor = System.Drawing.Color.Red;
			this.lblError.Location = new System.Drawing.Point(20, 128);
			this.lblError.Name = "lblError";
			this.lblError.Size = new System.Drawing.Size(216, 15);
			this.lblError.TabIndex = 11;
			this.lblError.Text = "#SelectCompanyPage_InvalidFileLabel#";
			// 
			// S50CACompanySelectionPage
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 15F);
			this.Controls.Add(this.lblError);
			this.Controls.Add(this.lblHeader);
			this.Controls.Add(this.txtCompanyBrowse);
			this.Controls.Add(this.btnBrowse);
			this.Controls.Add(this.lblBrowse);
			this.Font = new System.Drawing.Font("Segoe UI", 9F);
			this.Margin = new System.Windows.Forms.Padding(5);
			this.Name = "S50CACompanySelectionPage";
			this.Size = new System.Drawing.Size(767, 370);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		public S50CACompanySelectionPage()
		{
			// Must run first, because the lines after it set properties on lblError, which is
			// created here.
			InitializeComponent();

			// Must equal S50PageName.PAGE_COMPANY_SELECTION so that lookups by name find this
			// page.
			PageName = "S50CACompanySelectionPage";
			
			PageTitle = "#CompanySelectionPage_PageTitle#";
			lblError.Visible = false;

			SetText();
		}
		public override IPageContent GetContent()
		{
			// The name is the file name without folder or extension, so C:\Data\Books.SAI gives
			// Books. CompanyPath keeps the full text.
			var model = new SelectCompanyModel()
			{
				CompanyName = Path.GetFileNameWithoutExtension(txtCompanyBrowse.Text),
				CompanyPath = txtCompanyBrowse.Text,
				PageName = PageName
			};

			return model;
		}

		public override bool OnNextClick()
		{
			// ValidatePage also shows or hides lblError. A failed Next leaves the error visible
			// and returns false, which keeps the wizard on this page.
			if (ValidatePage())
			{
				// Mapper, scanner and connection state belong to the previously opened file. They
				// are cleared before opening the newly chosen file.
				PluginManager.Converter.ResetMappers();
				RecordsScanner.PurgeInstance();
			  ConnectionManager.Instance.Disconnect();

              // Reads the path again through GetContent. It is the same text that just passed
              // validation.
              var companyPath = (GetContent() as SelectCompanyModel).CompanyPath;
              DatabaseUtil util = new DatabaseUtil();
              // The connection opens asynchronously, so navigation goes on before it has finished.
              util.OpenConnectionAync(companyPath, "sysadmin", "");

			 return base.OnNextClick();
			}
			return false;
		}

		public override bool OnBackClick()
		{
			// The handler ignores its arguments, so passing null event args works here. The call
			// clears the dependent pages and revalidates before leaving.
			txtCompanyBrowse_TextChanged(this, null);
			// Navigates through base.OnNextClick instead of OnBackClick. The text-changed call
			// first resets the dependent pages.
			return base.OnNextClick();
		}

		private void SetText()
		{
		}

		private bool ValidatePage()
		{
			// Accepts only an existing file with a .SAI extension, compared case-insensitively.
			// Empty text also fails.
			if (string.IsNullOrEmpty(txtCompanyBrowse.Text) ||  !File.Exists(txtCompanyBrowse.Text) ||
                string.Compare(Path.GetExtension(txtCompanyBrowse.Text),".SAI",true) != 0)
			{
				lblError.Visible = true;
				return false;
			}
			lblError.Visible = false;
			return true;
		}

		private void btnBrowse_Click(object sender, EventArgs e)
		{
			IExportPlugin source = PluginManager.Source.AsExportPlugin();
			using (OpenFileDialog openFileDialog1 = new OpenFileDialog())
			{
				// The dialog title takes the source plugin's short name.
				openFileDialog1.Title = string.Format("Location of the {0} data file", source.PluginShortName);
                // If DataSourceName has no dot, begpos is -1 and Substring throws. The resulting
                // value is not used by the filter format.
                int begpos = source.DataSourceName.LastIndexOf(".", System.StringComparison.Ordinal);
                openFileDialog1.Filter = string.Format("Database Files (*.SAI)|*.SAI|All files (*.*)|*.*", source.DataSourceName.Substring(begpos, source.DataSourceName.Length - begpos));
				openFileDialog1.FilterIndex = 0;
				openFileDialog1.InitialDirectory = txtCompanyBrowse.Text;
				openFileDialog1.Multiselect = false;
				// Path checks are relaxed here, but CheckFileExists still requires the file to
				// exist.
				openFileDialog1.ValidateNames = false;
				openFileDialog1.CheckFileExists = true;

				// On cancel the text box is left as it was, so no dependent page is reset.
				if (openFileDialog1.ShowDialog() == DialogResult.OK)
				{
					txtCompanyBrowse.Text = openFileDialog1.FileName;
				}
			}
		}

		/// <summary>
		/// Runs on every edit of the text box, including each keystroke, so dependent pages are
		/// cleared even while a path is only partly typed.
		/// </summary>
		private void txtCompanyBrowse_TextChanged(object sender, EventArgs e)
		{
			//S50: CompanySetting page content depends on company selected, reset the page
			var page = Handler.GetPage(S50PageName.PAGE_SETTING1);
			// NullPage means the page is not registered, so it is skipped. Registered pages are
			// reset because their content came from the earlier company.
			if (!(page is NullPage))
			{
				// The PAGE_SETTING1 slot may hold an address page. Otherwise it is treated as a
				// setting page, and either kind gets ResetPage.
				S50CACompanyAddressPage addressPage = page as S50CACompanyAddressPage;
                if (addressPage == null)
                {
                    (page as S50CACompanySettingPage).ResetPage();
                }
                else
                {
                    addressPage.ResetPage();
	            }
            }

            //mapping content also need to be reset
            page = Handler.GetPage(S50PageName.PAGE_MAPPING_ACT_CATEGORY);
            // Each registered mapping page drops its loaded mappers, so mappers built from the
            // earlier company are not kept.
            if (!(page is NullPage))
            {
                (page as S50CAMappingPage).ClearMappers();
            }

            page = Handler.GetPage(S50PageName.PAGE_MAPPING_CONTROL_ACT);
            if (!(page is NullPage))
            {
                (page as S50CAMappingPage).ClearMappers();
            }

            page = Handler.GetPage(S50PageName.PAGE_MAPPING_DEFAULT_ACT);
            if (!(page is NullPage))
            {
                (page as S50CAMappingPage).ClearMappers();
            }

            page = Handler.GetPage(S50PageName.PAGE_MAPPING_TAX);
            if (!(page is NullPage))
            {
                (page as S50CAMappingPage).ClearMappers();
            }

            // The options page is reset in the same way as the settings page, since its content
            // also came from the earlier company.
            page = Handler.GetPage(S50PageName.PAGE_OPTION);
            if (!(page is NullPage))
            {
                (page as S50CAOptionsPage).ResetPage();
            }
            // Called to refresh lblError as the user types; the result is ignored.
            ValidatePage();
		}
	}
}
