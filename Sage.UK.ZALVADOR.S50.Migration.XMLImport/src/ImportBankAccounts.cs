/*
 * Imports bank accounts into the open company, one S50BankAccount entity per Import call. The
 * constructor opens the shared S50BankAccount resources and Dispose releases them, so an instance
 * should be disposed only after all of its imports are done. Each Import runs between Prepare and
 * WrapUp from the base class, and every failure is reported through LogError, which returns false.
 */
using System;
using System.Linq;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.EntityProviders;
using static Sage.UK.ZALVADOR.S50.Migration.Common.SageMigration;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportBankAccounts : ImporterBase, IImporter2
    {
        /// <summary>
        /// Makes sure ReleaseResources runs only on the first Dispose call, whether disposing is
        /// true or false.
        /// </summary>
        private bool _disposed = false;
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                S50BankAccount.ReleaseResources();
            }

            _disposed = true;
            base.Dispose(disposing);
        }

        public ImportBankAccounts()
        {
            S50BankAccount.OpenResources();
        }

        public bool Import(ISourceEntity source)
        {
            // Prepare runs outside the try block, so if it throws, WrapUp is never reached.
            Prepare();

            try
            {
                // The using block disposes the source entity when the import ends, so the caller
                // must not reuse it. A source of any other type gives null, which using accepts
                // without error.
                using (var bankAcct = source as S50BankAccount)
                {
                    if (bankAcct == null)
                    {
                        // not an exception condition as this is basically entity data from file
                        return LogError("Deserialization");
                    }

                    SDO.NextRecordBinaryOffset("BANK.DTA");

                    // create the record
                    if (bankAcct.Update())
                    {
                        // feedback
                        Status.Update("Importing Bank Accounts", bankAcct.Name);
                    }
                }
            }
            catch (Exception ex)
            {
                // The importer itself is passed as the message, so the formatted text shows its
                // ToString result.
                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }

            // This line is also reached when Update returns false; in that case only the status
            // feedback is skipped.
            return true;
        }
        

        #region Interface Implementations



        /// <summary>
        /// Nothing is undone here, and success is reported whatever earlier imports did.
        /// </summary>
        public bool Rollback()
        {
            return true;
        }
        #endregion

        #region Helpers
        /// <summary>
        /// message fills the placeholder of message 8500. The constant false lets callers write
        /// return LogError(...) directly.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.StatusMessage, string.Format(Status.GetMessageString(8500), message), 8500, currentRef, ex);
            return false;
        }
        #endregion
    }
}
