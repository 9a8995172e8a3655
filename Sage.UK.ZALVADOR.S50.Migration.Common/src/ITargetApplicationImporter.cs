/*
 * Target import contract that imports a middle-ground file into a new company path with progress
 * and cancellation, and rolls back a target path.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System.Threading;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface ITargetApplicationImporter
        {
        bool Import(
            string middleGroundFileName,
            string newSageCompanyPath,
            IUpdateProgress _migrationProgress,
            CancellationTokenSource cancelTokenSource
            );

        bool Rollback(string targetPath);
        }

    }
