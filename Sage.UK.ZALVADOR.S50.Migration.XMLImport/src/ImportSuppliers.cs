/*
 * Imports suppliers. The constructor calls SDO.ZapFile on the purchase data and index files and
 * opens supplier resources. Each Import call then saves one supplier and writes its memo. A failed
 * save only produces a warning, while an exception makes Import return false; Prepare and WrapUp
 * bracket every call.
 */
using System;
using System.Globalization;
using System.IO;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
	public class ImportSuppliers : ImporterBase, IImporter2 {
		private bool _disposed;
		protected override void Dispose(bool disposing) {
			if (!_disposed) {
				S50Supplier.ReleaseResources();
			}
			_disposed = true;
			base.Dispose(disposing);
		}

	    public ImportSuppliers() {
			SDO.ZapFile("PURCHASE.DTA");
			SDO.ZapFile("PURINDEX.DTA");
			SDO.ZapFile("PURCHASE_ACTIVE_INDEX.DTA");

			S50Supplier.OpenResources();
		}

		private void WriteMemo(S50Supplier supplier) {
			if (String.IsNullOrEmpty(supplier.Memo)) {
				return;
			}
			// The file name is the account reference with spaces removed plus .PLM, so "ABC 01"
			// gives ABC01.PLM. It is placed in a MEMO folder beside the target folder, and any
			// existing file is overwritten.
			var sr = new StreamWriter(Path.Combine(SDO.TargetFolder, "..", "MEMO", supplier.AccountRef.Replace(" ", "") + ".PLM"), false, Encoding.GetEncoding("ISO-8859-15"));
			// WriteLine adds a line terminator after the closing NUL character, unlike the product
			// memo.
			sr.WriteLine(supplier.Memo.Replace("\n\n", "\r\n") + Convert.ToChar(0x00));
			sr.Close();
		}

		public bool Import(ISourceEntity source) {
			Prepare();

			var success = true;

			var exportRef = "";

			try {
				using (var supplier = source as S50Supplier) {
					if (supplier == null) {
						return LogError("Deserialization");
					}

					exportRef = supplier.ExpRef;

					// Only an exact "N" keeps the balance; any other value, including null, sets
					// it to zero before the save.
					if (supplier.BalanceTransactionsExported != "N") {
						supplier.Balance = 0;
					}

					// On a failed save the warning names the supplier, and Import still returns
					// true.
					if (supplier.Update()) {
						Status.Update("Importing Suppliers", supplier.AccountRef);
						WriteMemo(supplier);
					} else {
						Status.Warn(StatusArea.Suppliers, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED), supplier.Name), ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED, exportRef);
						Status.Debug(this, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED), supplier.Name));
					}
				}
			} catch (Exception e) {
				Status.Debug(this, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED), exportRef));
				Status.WarnOfError(StatusArea.Suppliers, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED), this), e, ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED, exportRef, true);
				success = false;
			} finally {
				base.WrapUp();
			}

			return success;
		}
	    public bool Rollback() {
			return true;
		}
		public bool LogError(object message, string currentRef="", Exception ex=null) {
			Status.Error(StatusArea.Suppliers, String.Format(Status.GetMessageString(ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED), message), ErrorCodes.SUP_ENTITY_IMPORT_S50_ENTITY_FAILED, currentRef, ex);
			return false;
		}
	}
}
