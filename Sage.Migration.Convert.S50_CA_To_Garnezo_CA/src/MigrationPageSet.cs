/*
 * Builds the migration wizard's page sequence for an S50 Canadian company, grouping each page
 * under a chapter and registering it by its page name. The chapters run from company selection and
 * login, through company address and settings, then options and mapping pages, to output folder,
 * confirmation, progress, final and not-supported pages. The company selection and login pages
 * carry strategies that choose the next page at run time from the connection state and the company
 * checks. No strategy argument is passed for any other page.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class MigrationPageSet : PageSet
    {
        private IConversionPlugin Converter { get; set; }
        public MigrationPageSet(IConversionPlugin converter)
        {
            // Converter is set first because both strategies below receive it in their
            // constructors and would otherwise get null.
            Converter = converter;
            // From company selection, an open connection leads to the company checks and then the
            // address page; without an open connection the wizard goes to the login page.
            AddPage(Chapters.Chapter1, new S50CACompanySelectionPage(), S50PageName.PAGE_COMPANY_SELECTION, BranchingStrategy());
            // After login, a connection that is still closed sends the wizard to the not-supported
            // page rather than back to login.
            AddPage(Chapters.Chapter1, new S50CACompanyLoginPage(), S50PageName.PAGE_LOGIN, new NotSupportedErrorStrategy(S50PageName.PAGE_SETTING1, Converter));
            AddPage(Chapters.Chapter2, new S50CACompanyAddressPage(), S50PageName.PAGE_SETTING1);
            AddPage(Chapters.Chapter2, new S50CACompanySettingPage(), S50PageName.PAGE_SETTING2);
            AddPage(Chapters.Chapter3, new S50CAOptionsPage(), S50PageName.PAGE_OPTION);
            AddPage(Chapters.Chapter3, new TaxMapping(), S50PageName.PAGE_MAPPING_TAX);
            AddPage(Chapters.Chapter3, new S50CAMappingPageCategory(), S50PageName.PAGE_MAPPING_ACT_CATEGORY);
            AddPage(Chapters.Chapter3, new S50CAMappingPageControlAccounts(), S50PageName.PAGE_MAPPING_CONTROL_ACT);
            AddPage(Chapters.Chapter3, new S50CAMappingPageDefaultAccount(), S50PageName.PAGE_MAPPING_DEFAULT_ACT);
            AddPage(Chapters.Chapter4, new S50CAOutputFolderPage(), S50PageName.PAGE_OUTPUT_FOLDER);
            AddPage(Chapters.Chapter4, new S50CAConfirmationPage(), S50PageName.PAGE_CONFIRMATION);
            AddPage(Chapters.Chapter4, new S50CAMigrationProgressPage(), S50PageName.PAGE_MIGRATION_PROGRESS);
            AddPage(Chapters.Chapter4, new S50FinalPage(), S50PageName.PAGE_FINAL);
            AddPage(Chapters.Chapter4, new S50CANotSupportedPage(), S50PageName.PAGE_NOTSUPPORTED);
        }

        private IBranchingStrategy BranchingStrategy()
        {
            return new LoginPageStrategy(S50PageName.PAGE_SETTING1, S50PageName.PAGE_LOGIN, Converter );
        }
    }
}
