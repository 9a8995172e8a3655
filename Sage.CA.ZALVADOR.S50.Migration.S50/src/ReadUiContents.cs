/*
 * Gathers the models the wizard pages produced and passes their settings on to the rest of the
 * migration. The company settings go into the static SageMigration settings, and the mappers of
 * the three account-mapping models go into one XML mapping renderer. ReadContents must run before
 * SetValues, because SetValues only reads the fields that ReadContents fills. A page whose content
 * is missing or of another type leaves its field null, and SetValues then skips that page's step.
 * CompanyName reads the settings model directly, so it needs that model to be present.
 */
using System.Security;
using System.IO;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.Migration.Wizard;

using Sage.CA.ZALVADOR.S50.Migration.S50.Model;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    ///   Read content from the UI model collections and
    ///   ready the process for business execution by
    ///   transferring the content to a common entry point
    /// </summary>
    public class ReadUiContents
    {
        #region Models

        // Welcome Model
        WelcomeModel _welcome;

        // Select Company
        SelectCompanyModel _companySelection;

        // Office Settings Model
        S50CACompanySettingsModel _companySettings;

        // Output File Model
        OutputFolderModel _outputFolder;

        // Export Options Model
        MappingModel _options;

        // Account Mapping Model 1
        S50MappingModel _mappingAccountCategory;
        // Account Mapping Model 2
        S50MappingModel _mappingControlAccount;
        // Account Mapping Model 3
        S50MappingModel _mappingDefaultAccount;

        #endregion

        #region Properties

        /// <summary>
        /// Built once in the constructor, so SetValues only adds mappers to it. They are added in
        /// the order category, control, default.
        /// </summary>
        public XmlMappingModelRenderer MappingModelRenderer { get; private set; }
        /// <summary>
        /// Gets the name of the middle ground file.
        /// </summary>
        /// <value>
        /// The name of the middle ground file.
        /// </value>
        public string MiddleGroundFilename{ get; private set; }
        /// <summary>
        /// Gets the name of the company.
        /// </summary>
        /// <value>
        /// The name of the company.
        /// </value>
        public string CompanyName
        {
            // Reads live from the settings model rather than from SageMigration. With no null
            // guard, it fails before ReadContents or when the settings page gave no model.
            get { return _companySettings.CompanyName; }
        }
        #endregion

        #region Methods

        public ReadUiContents()
        {
            // Created here so that MappingModelRenderer is never null, even when no mapping pages
            // supplied models.
            MappingModelRenderer = new XmlMappingModelRenderer();
        }

        public void ReadContents(IPageContentHandler contents)
        {
            // Each "as" cast yields null instead of throwing when the page content is absent or of
            // another type. SetValues relies on that to skip the page.
            _welcome             = contents.PageContent(S50PageName.PAGE_WELCOME) as WelcomeModel;
            _companySelection    = contents.PageContent(S50PageName.PAGE_COMPANY_SELECTION) as SelectCompanyModel;
            _companySettings     = contents.PageContent(S50PageName.PAGE_SETTING1) as S50CACompanySettingsModel;
            _outputFolder        = contents.PageContent(S50PageName.PAGE_OUTPUT_FOLDER) as OutputFolderModel;
            _options             = contents.PageContent(S50PageName.PAGE_OPTION) as MappingModel;
            _mappingAccountCategory = contents.PageContent(S50PageName.PAGE_MAPPING_ACT_CATEGORY) as S50MappingModel;
            _mappingControlAccount  = contents.PageContent(S50PageName.PAGE_MAPPING_CONTROL_ACT) as S50MappingModel;
            _mappingDefaultAccount  = contents.PageContent(S50PageName.PAGE_MAPPING_DEFAULT_ACT) as S50MappingModel;
        }

        /// <summary>
        /// Set values to SageMigration class
        /// </summary>
        public void SetValues()
        {
            // Department migration is switched off unconditionally, whatever the pages hold.
            SageMigration.MigrateDepartments = false;

            if (_welcome != null)
            {
                SageMigration.DestinationProductName = _welcome.TargetPluginShortName;
            }

            if (_companySelection != null)
            {
                SageMigration.SourceDataFolder = _companySelection.CompanyPath;
            }

            if (_companySettings != null)
            {
                SageMigration.CompanyFinYearMonth = _companySettings.FinancialYearMonth;
                SageMigration.CompanyFinYearYear  = _companySettings.FinancialYearYear;
                SageMigration.CompanyISOBaseCurrency = _companySettings.ISOBaseCurrency;
                SageMigration.CompanyISOCountry   = _companySettings.ISOCountry;

                // SageMigration.CompanyName is set here and is also the source of the output file
                // name built below.
                SageMigration.CompanyName         = _companySettings.CompanyName;   
                SageMigration.CompanyAddress1     = _companySettings.Address1;
                SageMigration.CompanyAddress2     = _companySettings.Address2;
                SageMigration.CompanyCity         = _companySettings.City;
                SageMigration.CompanyProvince     = _companySettings.Province;
                SageMigration.CompanyPostCode     = _companySettings.PostCode;
                // CompanyCountry takes the same ISO code as CompanyISOCountry, not a separate
                // country field.
                SageMigration.CompanyCountry      = _companySettings.ISOCountry;
                SageMigration.CompanyPhone        = _companySettings.Phone;

                SageMigration.AccountsStartDate   = _companySettings.ExportStartDate;
            }

            // The file name step depends on SageMigration.CompanyName, which this method sets only
            // when the settings model was present.
            if (_outputFolder != null)
            {
                SageMigration.OutputFolder = _outputFolder.OutputFolder;

                // set migration filename
                string validFilename  = string.Join("", SageMigration.CompanyName.Split(Path.GetInvalidFileNameChars()));
                // Splitting on every invalid file-name character and joining with nothing drops
                // those characters. For example, on Windows "A/B: Ltd" becomes "AB Ltd", giving
                // OutputFolder\AB Ltd.xml.
                MiddleGroundFilename  = Path.Combine( SageMigration.OutputFolder, validFilename + ".xml");
            }

            // Each mapper is added only if its page model exists, so a missing mapping page just
            // leaves its mapper out of the renderer.
            if (_mappingAccountCategory != null)
            {
                MappingModelRenderer.AddMapper(_mappingAccountCategory.Mapper);
            }

            if (_mappingControlAccount != null)
            {
                MappingModelRenderer.AddMapper(_mappingControlAccount.Mapper);
            }

            if (_mappingDefaultAccount != null)
            {
                MappingModelRenderer.AddMapper(_mappingDefaultAccount.Mapper);
            }
        }

        #endregion
    }
}
