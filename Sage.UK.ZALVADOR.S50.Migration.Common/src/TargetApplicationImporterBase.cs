/*
 * Base for importers into the target application. PrepareReader resets progress and opens a reader
 * over the intermediate XML file. ImportElement pairs each element with an importer and an entity
 * from ImporterFactory. CollectComGarbage runs a full collection on every 200th call. Cleanup must
 * follow PrepareReader, because it detaches the progress handler and disposes the reader factory,
 * the importer factory and remaining COM references.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class TargetApplicationImporterBase
    {
        private XmlStreamReaderFactory _xmlStreamReaderFactory;
        /// <summary>
        /// Must be set by a subclass before ImportElement runs; it is used without a null check.
        /// </summary>
        protected IEntityImporterFactory ImporterFactory;
        private int _modularCallCounter;

        protected void ImportElement(ref XmlReader reader)
        {
            // Only element nodes are handled; text, whitespace and end tags are ignored.
            if (reader.NodeType != XmlNodeType.Element) return;

            // The importer is obtained before the entity, so it can log a failure when
            // deserialization yields nothing.
            var importer = ImporterFactory.GetImporter(ref reader);
            
            ISourceEntity annotatedEntity = ImporterFactory.GetEntity(ref reader);

            if (annotatedEntity == null)
            {
                // Checks the reader's current name after GetEntity. A null entity counts as a
                // deserialization error except for Attachments elements, which are skipped without
                // logging.
                if (reader.Name != "Attachments")
                {
                    importer.LogError("Deserialization", "", null);
                    return;
                }
            }
            else
            {
                importer.Import(annotatedEntity);
            }
        }

        protected XmlReader PrepareReader(string middleGroundFileName)
        {
            ClearProgress();
            _xmlStreamReaderFactory = new XmlStreamReaderFactory();
            // The handler is detached in Cleanup, and Cleanup must be called after this method,
            // since it uses the factory created here.
            _xmlStreamReaderFactory.ProgressChanged += UpdateProgess;

            return _xmlStreamReaderFactory.PrepareReader(middleGroundFileName);
        }

        protected string WriteWarningsToMigrationReport()
        {
            var missingControlAccounts = string.Empty;

            if (SageMigration.UseSageCOA)
                return missingControlAccounts;

            var controlAccountTypes = ((SageMigration.SdoControlTypes[])Enum.GetValues(typeof(SageMigration.SdoControlTypes)))
                                            .Where(caType => caType != SageMigration.SdoControlTypes.Undefined)
                                            .Where(caType => caType != SageMigration.SdoControlTypes.Bank)
                                            .Where(caType => caType != SageMigration.SdoControlTypes.DefaultPurchase)
                                            .Where(caType => !MigratedEntityCache.MigratedControlAccounts.ContainsKey(caType));

            foreach (var controlAccountType in controlAccountTypes)
            {
                Status.Warn(StatusArea.ControlAccounts, string.Format(Status.GetMessageString(StatusMessages.CONTROLACCOUNT_NOT_IMPORTED_SDO_SET), controlAccountType.GetName(), "Sage"), StatusMessages.CONTROLACCOUNT_NOT_IMPORTED_SDO_SET);
                missingControlAccounts += StringExtensions.IsBlank(missingControlAccounts) ? "Set control account for the following: " : ", ";
                missingControlAccounts += controlAccountType.GetName();
            }

            return missingControlAccounts;
        }

        protected void CollectComGarbage()
        {
            Profiling.Begin("CollectCOMGarbage");
            // The counter cycles from 0 to 199, so it never overflows; it reaches zero, and a
            // collection runs, on the 200th, 400th and later calls.
            _modularCallCounter++;
            _modularCallCounter %= 200;

            try
            {
                if (_modularCallCounter != 0) return;
                ForceGarbageCollection();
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

        private void ForceGarbageCollection()
        {
            Profiling.Begin("CollectCOMGarbage: Filtered");
            
            GC.Collect(); 
            GC.WaitForPendingFinalizers();
            GC.Collect(); 

            Profiling.End("CollectCOMGarbage: Filtered");
        }

        protected bool MigrationWasCancelled()
        {
            return SageMigration.CanceledMigration;
        }

        private void ClearProgress()
        {
            // Resets the progress range to 0 to 100 and shows the start message.
            Status.ProgressReporter.Start(0, 100, Resources.ResourceUtil.GetString("Progress_StartMigration"));
            Status.Update(0, Resources.ResourceUtil.GetString("Progress_StartMigration"));
        }
        
        protected void Cleanup()
        {
            _xmlStreamReaderFactory.ProgressChanged -= UpdateProgess;
            _xmlStreamReaderFactory.Dispose();
            
            ImporterFactoryDispose();

            // A last full collection releases COM references held by the importers just disposed.
            ForceGarbageCollection();
        }

        private void ImporterFactoryDispose()
        {
            if (ImporterFactory is IDisposable)
                ((IDisposable)ImporterFactory).Dispose();
        }

        /// <summary>
        /// Does nothing in the base class; subclasses override it to react to the reader's progress
        /// events.
        /// </summary>
        protected virtual void UpdateProgess(object sender, XmlStreamProgressEventArgs args)
        {
        }
    }
}
