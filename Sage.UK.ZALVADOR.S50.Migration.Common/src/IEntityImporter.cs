/*
 * Importer contract that imports from a file name into a company path, and rolls back a company
 * path.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IEntityImporter
        {
        bool Import
            (
            string middleGroundFileName,
            string newSageCompanyPath
            );

        /// <summary>
        /// onlyIfBlank is passed in by the caller, so each call chooses its own rollback condition.
        /// </summary>
        bool Rollback
            (
            string companyPath,
            bool onlyIfBlank
            );
        }
    }
