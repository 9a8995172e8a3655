/*
 * Shared steps for import plugins. ImportElement hands each XML element to an importer chosen by
 * GetImporter. ImporterObj keeps one importer alive, replacing and disposing it only when a
 * different type is needed. CollectCOMGarbage forces a full collection every 200 lines to release
 * COM references. WriteWarningsToMigrationReport reports control account types that no import has
 * supplied.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public abstract class BImportPlugin
    {
        #region Xml Import

        /// <summary>
        /// The reader is passed by ref so the importer can advance it past the element it consumes.
        /// </summary>
        protected void ImportElement(ref XmlReader reader)
        {
            IImporter importer = GetImporter(ref reader);
            if (importer == null)
            {
                return;
            }
            importer.Import(ref reader);
        }

        /// <summary>
        /// The base returns null, so ImportElement skips every element until a subclass maps
        /// elements to importers.
        /// </summary>
        protected virtual IImporter GetImporter(ref XmlReader reader)
        {
            return null;
        }
        #endregion



        #region Helpers

        /// <summary>
        /// Only logs the estimate at debug level and takes no action on it.
        /// </summary>
        protected void CheckDiskSpaceAgainstEstimate(IExportPlugin exportPlugin)
        {
            Status.Debug(this, string.Format(CultureInfo.InvariantCulture, "Estimated Disk Space Required = {0}",
                SageMigration.GetEstDiskSpaceRequired(exportPlugin)));
        }
        #endregion

        protected string WriteWarningsToMigrationReport()
        {
            var missingControlAccounts = string.Empty;

            // When the Sage chart of accounts is used, no warnings are raised and an empty string
            // is returned.
            if (SageMigration.UseSageCOA)
                return missingControlAccounts;

            // Considers every control account type except Undefined, Bank and DefaultPurchase, and
            // keeps only those missing from the migrated cache.
            var controlAccountTypes = ((SageMigration.SdoControlTypes[])Enum.GetValues(typeof(SageMigration.SdoControlTypes)))
                                            .Where(caType => caType != SageMigration.SdoControlTypes.Undefined)
                                            .Where(caType => caType != SageMigration.SdoControlTypes.Bank)
                                            .Where(caType => caType != SageMigration.SdoControlTypes.DefaultPurchase)
                                            .Where(caType => !MigratedEntityCache.MigratedControlAccounts.ContainsKey(caType));

            foreach (var controlAccountType in controlAccountTypes)
            {
                Status.Warn(StatusArea.ControlAccounts, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(StatusMessages.CONTROLACCOUNT_NOT_IMPORTED_SDO_SET), controlAccountType.GetName(), "Sage"), StatusMessages.CONTROLACCOUNT_NOT_IMPORTED_SDO_SET);
                // The prefix goes before the first name and a comma before each later one, giving
                // for example "Set control account for the following: A, B".
                missingControlAccounts += StringExtensions.IsBlank(missingControlAccounts) ? "Set control account for the following: " : ", ";
                missingControlAccounts += controlAccountType.GetName();
            }

            return missingControlAccounts;
        }

        ///======================================================================
        /// Proc:            ImporterObj
        /// Description:     Instantiate new importer class
        /// Comments:        Factory to instantiate importer and cleanup old instances for memory consumption
        ///                 This method helps garbage the collector collect old references
        /// Arguments:       _importer class to get know which item to instantiate for new
        /// Return:          Generic return
        ///======================================================================
        protected IImporter ImporterObj<T>(ref IImporter _importer) where T : IImporter, new()
        {
            // The is test also matches subclasses of T, so an existing subclass instance is
            // reused.
            if (_importer is T) return _importer;

            // The old importer is disposed before being replaced. The ref argument updates the
            // caller's field.
            if (_importer is IDisposable) ((IDisposable)_importer).Dispose();
            _importer = null;

            _importer = new T();

            return _importer;
        }
        
        ///======================================================================
        /// Proc:            CollectCOMGarbage
        /// Description:     Call garbage collector to flush COM objects
        /// Comments:        As COM objects are still used and released from within
        ///                  this class, it's necessary to release references each
        ///                  time the class gets new one.
        ///======================================================================
        protected void CollectCOMGarbage(int line)
        {
            Profiling.Begin("CollectCOMGarbage");

            try
            {
                if (line % 200 != 0) return;
                Profiling.Begin("CollectCOMGarbage: Filtered");

                GC.Collect();
                GC.WaitForPendingFinalizers();
                // A second collection reclaims objects whose finalizers ran during the wait, which
                // is when their COM references are released.
                GC.Collect();

                Profiling.End("CollectCOMGarbage: Filtered");
            }
            catch (Exception ex)
            {
                Status.Error(StatusArea.General, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(StatusMessages.COM_CLEANUP_ERROR), this), ex, StatusMessages.COM_CLEANUP_ERROR);
            }
            finally
            {
                Profiling.End("CollectCOMGarbage");
            }
        }
        private string AssemblyVersion
        {
            get
            {
                return System.Windows.Forms.Application.ProductVersion;
            }
        }

        public string AssemblyBuildNumber
        {
            get
            {
                string version = AssemblyVersion;
                return version.Substring(version.LastIndexOf('.') + 1);
            }
        }
    }
}
