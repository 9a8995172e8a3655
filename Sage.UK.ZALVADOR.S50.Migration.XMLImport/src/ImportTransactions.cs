/*
 * Imports transactions one at a time. Each one is saved through its own Update, which reports
 * progress or logs a warning keyed by the header's account reference. Resources are opened in the
 * constructor and released once on Dispose.
 */
using System;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
	public class ImportTransactions : ImporterBase, IImporter2 {
		private bool _disposed;
		protected override void Dispose(bool disposing) {
			if (!_disposed) {
				S50ImpTransaction.ReleaseResources();
			}
			_disposed = true;
			base.Dispose(disposing);
		}
	    public ImportTransactions() {
			S50ImpTransaction.OpenResources();
	    }

		public bool Import(ISourceEntity source) {
			Prepare();

			// The using block encloses the try, so WrapUp in the finally runs before the
			// transaction is disposed.
			using (var tx = source as S50ImpTransaction) {
				try {
					if (tx == null) {
						return LogError("Deserialization");
					}
					if (tx.Update()) {
						Status.Update("Importing Transactions...", "");
					} else if (!tx.Update()) {
						Status.Warn(StatusArea.Invoices, String.Format(Status.GetMessageString(ErrorCodes.INV_ENTITY_PULL_FAILED), tx.Header.InvRef, tx.Header.Details, SDO.LastError), ErrorCodes.INV_ENTITY_PULL_FAILED, tx.Header.AccountRef);
					}
				} catch (Exception e) {
#pragma warning disable 612
					// Warning 612 (use of an obsolete member) is suppressed for these calls. The
					// header details are prefixed to the message when a transaction is present.
					if (tx != null) {
						Status.WarnOfError(StatusArea.Invoices, String.Format(CultureInfo.InvariantCulture, "[Details:{0}] ", tx.Header.Details) + String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.INV_ENTITY_IMPORT_FAILED), Name), e, ErrorCodes.INV_ENTITY_IMPORT_FAILED, tx.Header.AccountRef, true);
					} else {
						Status.WarnOfError(StatusArea.Invoices, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.INV_ENTITY_IMPORT_FAILED), Name), e, ErrorCodes.INV_ENTITY_IMPORT_FAILED, "", true);
					}
#pragma warning restore 612
					// Any exception makes Import return false, and the finally block still calls
					// WrapUp.
					return false;
				} finally {
					base.WrapUp();
				}
			}
			return true;
		}
	    public bool Rollback() {
			return true;
		}
		public bool LogError(object message, string currentRef = "", Exception ex = null) {
			Status.Error(StatusArea.Invoices, String.Format(Status.GetMessageString(ErrorCodes.INV_ENTITY_IMPORT_FAILED), message), ErrorCodes.INV_ENTITY_IMPORT_FAILED, currentRef, ex);
			return false;
		}
	}
}
