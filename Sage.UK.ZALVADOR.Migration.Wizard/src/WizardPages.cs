/*
 * Shared enums for button states and chapter numbers, plus the delegate types behind the wizard
 * handler's events.
 */
namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public enum ButtonState
    {
        Enabled,
        Disabled,
        Hidden,
    }

    public enum Chapters
    {
        Welcome,
        SelectCompany,
        Settings,
        Mappings,
        Migrate,

        // Names the converters' page sets use, joined to the five chapters above.
        Chapter1 = SelectCompany,
        /// <summary>
        /// Aliases share values, so Chapter2 and Settings are both 2 and compare equal, and
        /// SourceData and Chapter1 are both 1; ToString on such a value may return any of its
        /// names.
        /// </summary>
        Chapter2 = Settings,
        Chapter3 = Mappings,
        Chapter4 = Migrate,
        BeforeYouStart = Welcome,
        SourceData = SelectCompany,
        Destination = Mappings,
        Start = Migrate
    }
		
    public delegate void WizardPageOnUpdateDelegate(object source);

    public delegate void WizardPageOnPageMovedDelegate(object source, PageMovedEventArgs pageMoved);

    public delegate void WizardPageOnChapterMoved(object source, ChapterMovedEventArgs chapterMoved);

    public delegate void WizardPageOnCompanySelected(object source, CompanySelectedEventArgs companySelected);

    public delegate void WizardPageOnMigrationPathChanged(object source, MigrationPathEventArgs migrationPath);

    /// <summary>
    /// Reuses MigrationPathEventArgs, so page-set-loaded handlers also receive the source and
    /// target names.
    /// </summary>
    public delegate void WizardPageOnPageSetLoaded(object source, MigrationPathEventArgs migrationPath);
}
