/*
 * Gathers the fixed names by which the wizard's pages are identified, one read-only static string
 * per page. They are grouped as the general flow pages, the confirmation and not-supported pages,
 * the account and tax mapping pages, and the pages for the PELRERA destination.
 */
namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
	/// <summary>
    /// Constant variables defining names for each of the wizard pages
    /// </summary>
    public class S50PageName
	{
		/// <summary>
		/// Static readonly rather than const, so each value is read from this type at run time and
		/// cannot be reassigned after type initialization.
		/// </summary>
		public static readonly string PAGE_WELCOME = "Welcome";

		public static readonly string PAGE_COMPANY_SELECTION = "S50CompanySelectionPage";

        public static readonly string PAGE_LOGIN = "S50CACompanyLoginPage"; 

		public static readonly string PAGE_OUTPUT_FOLDER = "S50CAOutputFolderPage";
		public static readonly string PAGE_SETTING1 = "S50CACompanyAddressPage";
		public static readonly string PAGE_SETTING2 = "S50CACompanySettingPage";
        public static readonly string PAGE_OPTION = "S50CAOptionsPage";
        public static readonly string PAGE_MIGRATION_PROGRESS = "S50CAMigrationProgressPage";
        /// <summary>
        /// Matches the name of the S50FinalPage class.
        /// </summary>
        public static readonly string PAGE_FINAL = "S50FinalPage";

        public static readonly string PAGE_CONFIRMATION = "S50CAConfirmationPage";
		public static readonly string PAGE_NOTSUPPORTED = "S50CANotSupportedPage";

        public static readonly string PAGE_MAPPING_CONTROL_ACT = "S50CAMappingControlAccount";
        public static readonly string PAGE_MAPPING_DEFAULT_ACT = "S50CAMappingDefaultAccount";
        public static readonly string PAGE_MAPPING_ACT_CATEGORY = "S50CAMappingAccountCategory";
        public static readonly string PAGE_MAPPING_TAX = "S50CAMappingTAX";

        /// <summary>
        /// Pages used only for the PELRERA destination product.
        /// </summary>
        public static readonly string PAGE_PELRERA_INSTRUCTION = "S50CASBCPInstruction";
        public static readonly string PAGE_PELRERA_EMPLOYEE = "S50CASBCPEmployee";


    }
}
