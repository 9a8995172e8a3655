/*
 * Writes e-submission settings directly into ESUBMSSN.DTA by patching values at fixed byte
 * offsets. Import casts the source and runs the patch. Any exception is logged through LogError,
 * and Prepare and WrapUp bracket every call.
 */
using System;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
	public class ImportSubmissionSettings : ImporterBase, IImporter2 {
		private bool _disposed;
		protected override void Dispose(bool disposing) {
			if (!_disposed) {
				S50SubmissionSettings.ReleaseResources();
			}
			_disposed = true;
			base.Dispose(disposing);
		}
		/// <summary>
		/// Each text field goes to a fixed offset with a maximum length, such as the user id at
		/// 01F0 with length 24. After them come a flag byte of 1, the current UTC time as an OLE
		/// Automation date at two offsets, and two more single bytes.
		/// </summary>
		private void PatchESubmissionSettingsFile2015(S50SubmissionSettings settings) {
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("01F0"), settings.Userid, 24);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("0208"), settings.Taxofficenumber, 4);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("0221"), settings.Forenames, 31);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("0240"), settings.Surname, 31);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("025F"), settings.Telephone, 31);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("027E"), settings.Email, 256);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03A2"), settings.Password, 24);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03BA"), (byte) 1);
			double date = DateTime.UtcNow.ToOADate();
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03BE"), date);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03C6"), date);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03CE"), (byte) 0x40);
			SDO.BinaryPatchFile("ESUBMSSN.DTA", Offset("03CF"), (byte) 0);
		}

		/// <summary>
		/// Parses a hexadecimal offset string, so "01F0" gives 496.
		/// </summary>
		private int Offset(string hexoffset) {
			return Int32.Parse(hexoffset, NumberStyles.HexNumber);
	    }

		public bool Import(ISourceEntity source) {
			Prepare();

			try {
				// A source of another type gives null here. The exception thrown when its fields
				// are read is caught and logged, and Import returns false.
				using (var settings = source as S50SubmissionSettings) {
					PatchESubmissionSettingsFile2015(settings);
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
		public bool LogError(object message, string currentRef="", Exception ex=null) {
			Status.Error(StatusArea.ESubmissionSettings, String.Format(Status.GetMessageString(ErrorCodes.ESS_ENTITY_IMPORT_FAILED), message), ErrorCodes.ESS_ENTITY_IMPORT_FAILED, currentRef, ex);
			return false;
		}
	}
}
