/*
 * Drives the import by reading the middle-ground XML node by node and passing each node to the
 * base class's ImportElement, checking for cancellation before every node. A full read deletes the
 * input file through the factory and reports success. Cancellation is rethrown after Rollback, and
 * any other exception is logged as error 9999 and returned as false.
 */
using Sage.CA.ZALVADOR.S50.Migration.S50;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using System;
using System.Threading;
using System.Xml;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public class SBCPayrollImporter : TargetApplicationImporterBase, ITargetApplicationImporter
    {
        public SBCPayrollImporter(PELRERAEntityImporterFactory importerFactory)
        {
            ImporterFactory = importerFactory;
        }

        public bool Import(string middleGroundFileName, string newSageCompanyPath, IUpdateProgress _migrationProgress, CancellationTokenSource cancelTokenSource)
        {
            Thread.Sleep(1000);

            Profiling.Begin("Import");

            try
            {
                XmlReader reader;
                using (reader = PrepareReader(middleGroundFileName))
                {
                    while (reader.Read())
                    {
                        // Both the token and the migration's own cancel flag are checked, so
                        // either one stops the loop.
                        if (cancelTokenSource.IsCancellationRequested)
                        {
                            throw new OperationCanceledException();
                        }

                        if (MigrationWasCancelled())
                            throw new OperationCanceledException();

                        ImportElement(ref reader);
                    }
                    (ImporterFactory as PELRERAEntityImporterFactory).CleanUpFiles();
                    Status.ProgressReporter.Finish(true);
                }
            }
            catch(OperationCanceledException)
            {
                // Rollback does nothing here; the exception is rethrown to the caller, which then
                // skips its own FinishProgress.
                Rollback(newSageCompanyPath);
                throw new OperationCanceledException();
            }
            catch (Exception ex)
            {
                return LogError(ex);
            }
            finally
            {
                // Profiling ends and Cleanup runs on success, failure and cancellation alike.
                Profiling.End("Import");
                Cleanup();
            }
            return true;
        }

        public bool Rollback(string targetPath)
        {
            return false;
        }

        private bool LogError(Exception ex)
        {
            var message = string.Format(Status.GetMessageString(9999), this);
            Status.Error(Software.Importer, message, ex, 9999,"");
            Status.ProgressReporter.Finish(false);

            return false;
        }
    }
}
