/*
 * Carries the source and target names of a migration path; it does not derive from EventArgs.
 */
namespace Sage.UK.ZALVADOR.Migration.Wizard
{
    public class MigrationPathEventArgs
    {
        public string SourceName { get; set; }
        public string TargetName { get; set; }

        public MigrationPathEventArgs(string sourceName, string targetName)
        {
            SourceName = sourceName;
            TargetName = targetName;
        }
    }
}
