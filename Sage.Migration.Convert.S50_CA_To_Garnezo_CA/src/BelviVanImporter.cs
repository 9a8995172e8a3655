/*
 * Loads the intermediate XML through ExportXMLHelper, saves it into a memory stream and reads it
 * back node by node with an XmlReader. Each node goes to ImportElement. The stream is wrapped so
 * that read progress drives the status bar up to 90 percent. Two cancellation sources are checked
 * on every node. When the reader runs out, the results collected by the factory go to ImportToJSON
 * with the target company path. The method returns true only if that step finishes; cancellation
 * and any other exception report status and return false.
 */
using System;
using System.IO;
using System.Threading;
using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class BelviVanImporter : TargetApplicationImporterBase, ITargetApplicationImporter
    {
        /// <summary>
        /// The factory is stored in ImporterFactory and serves two roles: Import uses it to look up
        /// importers for rollback, and to write the final output.
        /// </summary>
        public BelviVanImporter(IEntityImporterFactory factory)
        {
            ImporterFactory = factory;
        }

        public bool Import(string middleGroundFileName, string newSageCompanyPath, IUpdateProgress _migrationProgress, CancellationTokenSource cancelTokenSource)
        {
            System.Threading.Thread.Sleep(1000);
            Profiling.Begin("Import");
            XmlReader reader = null;
            try
            {              
                Status.ProgressReporter.ReportProgress(ResourceUtil.GetString("Progress_Decryption"));
                ExportXMLHelper xmlDecryptHelper = new ExportXMLHelper();
                XmlDocument xmlContent = xmlDecryptHelper.LoadContent(middleGroundFileName);
                xmlDecryptHelper.Dispose();

                // A null load returns false without a status message and without finishing the
                // progress reporter; the finally block still closes the profiling section.
                if (xmlContent == null)
                {
                    return false;
                }

                using (MemoryStream memory = new MemoryStream())
                {
                    Profiling.Begin("JSON");
                    // write the XmlDocument into a stream so it can be read back with an XmlReader
                    xmlContent.Save(memory);
                    memory.Flush();
                    // Saving leaves the position at the end of the stream, so without rewinding
                    // the reader would see no data.
                    memory.Position = 0;

                    using (ProgressStreamWrapper progressStreamWrapper = new ProgressStreamWrapper(memory))
                    {
                        progressStreamWrapper.PositionChanged += (o, ea) =>
                        {
                            // Progress is scaled by bytes consumed to at most 90, e.g. 4500 of
                            // 10000 bytes gives 45.
                            Status.Update((int)((progressStreamWrapper.Position / (double)progressStreamWrapper.Length) * 90));
                        };
                        reader = XmlReader.Create(progressStreamWrapper);

                        Profiling.End("JSON");
                        Status.ProgressReporter.Start(0, 100, ResourceUtil.GetString("Progress_StartMigration"));
                        Status.Update(0,ResourceUtil.GetString("Progress_StartMigration"),"");

                        // now start reading XmlReader for each important element...
                        while (reader.Read())
                        {
                            // if the migration was cancelled, then stop the import without writing any output
                            if (MigrationWasCancelled())
                                throw new OperationCanceledException();

                            // import any entity that fits this XML node
                            ImportElement(ref reader);

                            // This check runs after the node is imported, and the importer for the
                            // current node is asked to roll back before the exception is thrown.
                            if (cancelTokenSource.IsCancellationRequested)
                            {
                                ImporterFactory.GetImporter(ref reader).Rollback();
                                throw new OperationCanceledException();
                            }
                        }
                        (ImporterFactory as BelviVanEntityImporterFactory).ImportToJSON(newSageCompanyPath);
                        Status.ProgressReporter.Finish(true);
                    }
                }   
            }
            catch (OperationCanceledException operationCanceledException)
            {
                // Both cancellation paths arrive here, and the progress bar is reset to 0 before
                // finishing unsuccessfully.
                Status.Info(StatusArea.ImportGeneral, operationCanceledException.Message);
                Status.Update(0, ResourceUtil.GetString("Progress_ImportCancel"), "");
                Status.ProgressReporter.Finish(false);
                return false;
            }
            catch (Exception exception)
            {
                // Any other failure is reported under code 9999, with this importer's string form
                // filled into the message.
                Status.Error(StatusArea.ImportGeneral, string.Format(Status.GetMessageString(9999), this), exception, 9999);
                Status.ProgressReporter.Finish(false);
                return false;
            }
            finally
            {
                Profiling.End("Import");
            }
            return true;
        }

        /// <summary>
        /// The output is a file written at the end of Import, so there is nothing to roll back.
        /// </summary>
        public bool Rollback(string targetPath)
        {
            return false;
        }
    }
}
