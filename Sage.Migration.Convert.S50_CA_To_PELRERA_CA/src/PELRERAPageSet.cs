/*
 * Defines the wizard pages for the payroll conversion and the strategies that choose where to go
 * after company selection and login. Both strategies consult S50NextPageStrategy only when the
 * company connection is open. That strategy sends the user to the not-supported page when the
 * company has no employees; otherwise they continue to the first settings page. Without a
 * connection, company selection leads to the login page and the login page leads to the
 * not-supported page.
 */
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Pages;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public class MigrationPageSet : PageSet
    {
        private IConversionPlugin Converter { get; set; }
        public MigrationPageSet(IConversionPlugin converter)
        {
            Converter = converter;
            AddPage(Chapters.BeforeYouStart, new S50CASBCPInstructionPage(), S50PageName.PAGE_PELRERA_INSTRUCTION, null);
            // An open connection skips login and goes straight to the first settings page.
            AddPage(Chapters.SourceData, new S50CACompanySelectionPage(), S50PageName.PAGE_COMPANY_SELECTION, BranchingStrategy());
            // On success the login page leads to the same first settings page.
            AddPage(Chapters.SourceData, new S50CACompanyLoginPage(), S50PageName.PAGE_LOGIN, new NotSupportedErrorStrategy(S50PageName.PAGE_SETTING1, Converter));
            AddPage(Chapters.Settings, new S50CACompanySettingPage(), S50PageName.PAGE_SETTING1);
            AddPage(Chapters.Destination, new S50CASBCPEmployeePage(), S50PageName.PAGE_PELRERA_EMPLOYEE);
            AddPage(Chapters.Start, new S50CAOutputFolderPage(), S50PageName.PAGE_OUTPUT_FOLDER);
            AddPage(Chapters.Start, new S50CAConfirmationPage(), S50PageName.PAGE_CONFIRMATION);
            AddPage(Chapters.Start, new S50CAMigrationProgressPage(), S50PageName.PAGE_MIGRATION_PROGRESS);
            AddPage(Chapters.Start, new S50FinalPage(), S50PageName.PAGE_FINAL);
            AddPage(Chapters.Start, new S50CASBCPNotSupportedPage(), S50PageName.PAGE_NOTSUPPORTED);
        }

        private IBranchingStrategy BranchingStrategy()
        {
            return new LoginPageStrategy(S50PageName.PAGE_SETTING1, S50PageName.PAGE_LOGIN, Converter);
        }
    }

    public class S50NextPageStrategy : NextPageStrategyBase
    {
        public S50NextPageStrategy(IConversionPlugin converter) : base(converter) { }

        public override string NextPage
        {
            get
            {
                // A zero employee count logs an error before routing to the not-supported page; a
                // null result means this check has no objection.
                if(RecordsScanner.Instance.GetDataCounts<S50Employee>(false) == 0 )
                {
                    Status.Error(Software.Importer, ResourceUtil.GetString("NoEmployeePELRERANotSupportedPage_ErrorMsg"), 0, "");
                    return S50PageName.PAGE_NOTSUPPORTED;
                }
                return null;
            }
        }        
    }

    public class LoginPageStrategy : S50NextPageStrategy
    {
        public LoginPageStrategy(string page1, string page2, IConversionPlugin converter) : base(converter)
        {
            // Order matters: index 0 is used when connected, index 1 when not.
            PageOptions.Add(page1);
            PageOptions.Add(page2);
        }

        public override string NextPage
        {
            get
            {
                if (ConnectionManager.Instance.IsConnectionOpen == true)
                    return base.NextPage ?? PageOptions[0];
                else
                    return PageOptions[1];
            }
        }
    }

    public class NotSupportedErrorStrategy : S50NextPageStrategy
    {
        public NotSupportedErrorStrategy(string page, IConversionPlugin converter) : base(converter) => PageOptions.Add(page);
        
        public override string NextPage
        {
            get
            {
                // A connection still closed after the login page sends the user to the
                // not-supported page rather than back to login.
                if (ConnectionManager.Instance.IsConnectionOpen == true)
                    return base.NextPage ?? PageOptions[0];
                else
                    return S50PageName.PAGE_NOTSUPPORTED;
            }
        }
    }
}
