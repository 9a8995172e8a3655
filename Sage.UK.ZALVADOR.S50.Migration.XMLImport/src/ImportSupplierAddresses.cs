/*
 * Imports supplier delivery addresses. Each address is saved, and its reference and record number
 * are added to a PURDAIDX index that is written out when the importer is disposed.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
	public class ImportSupplierAddresses : ImporterBase, IImporter2 {
		/// <summary>
		/// Static, so all instances share one index; each constructor replaces it, and Dispose
		/// writes it and sets it to null.
		/// </summary>
		private static IndexManager _index;
		private bool _disposed;
		protected override void Dispose(bool disposing) {
			if (!_disposed) {
				if (_index != null) {
					_index.WriteIndex();
					_index = null;
				}
				S50PurchaseDeliveryAddress.ReleaseResources();
			}
			_disposed = true;
			base.Dispose(disposing);
		}
		public ImportSupplierAddresses() {
			S50PurchaseDeliveryAddress.OpenResources();
			_index = new IndexManager("PURDAIDX");
		}

		public bool Import(ISourceEntity source) {
			Prepare();

			try {
				using (var pdel = source as S50PurchaseDeliveryAddress) {
					if (pdel == null) {
						return LogError("Deserialization");
					}

					// Joins the export and address references to identify the record in failure
					// logs.
					string currentRef = pdel.ExpRef + " " + pdel.Reference;

					// The address is indexed only if the save succeeds.
					if (!pdel.Update()) {
						return LogError("Update", currentRef);
					}
					Status.Update("Importing Supplier Addresses", pdel.Reference);
					_index.AddIndex(pdel.Reference, pdel.Count);
				}
			} catch (Exception e) {
				return LogError(this, "", e);
			} finally {
				base.WrapUp();
			}

			return true;
		}
		public bool Rollback() {
			return true;
		}
		/// <summary>
		/// Always returns false, so each failure path can return its result directly.
		/// </summary>
		public bool LogError(object message, string currentRef="", Exception ex=null) {
			Status.Error(StatusArea.SupplierAddresses, String.Format(Status.GetMessageString(ErrorCodes.SAD_ENTITY_IMPORT_FAILED), message), ErrorCodes.SAD_ENTITY_IMPORT_FAILED, currentRef, ex);
			return false;
		}
	}
}
