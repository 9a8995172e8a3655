/*
 * Writes one VAT rate into the company control data, which keeps every rate in record 1. Each call
 * reads that record, sets the rate, its description and its flags by the entity's Id, then writes
 * the record back. Prepare and WrapUp bracket every call, including failed ones.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
	public class ImportVATRates : ImporterBase, IImporter2
	{
		public ImportVATRates()
		{
			// This control data object is reused for every rate and is released in Dispose.
			_controlData = new S50ControlData();
		}

		private readonly S50ControlData _controlData;
		private bool _disposed;

		protected override void Dispose(bool disposing)
		{
			if (!_disposed)
			{
				_controlData.Dispose();
			}
			_disposed = true;

			base.Dispose(disposing);
		}


		/// <summary>
		/// Keeps only the text after the first " - "; for example, "T1 - Standard" becomes
		/// "Standard". Without that separator the text is returned unchanged.
		/// </summary>
		private string RemoveCodeFromDesc(string desc)
		{
			var stripStart = desc.IndexOf(" - ", StringComparison.Ordinal);

			if (stripStart == -1)
			{
				return desc;
			}

			return desc.SafeSubstring(stripStart + " - ".Length);
		}

		public bool Import(ISourceEntity source)
		{
			Prepare();

			try
			{
				var entity = source as S50VATRate;
				// Any source that is not an S50VATRate is logged and the method returns false.
				if(entity is null)
				{
					return LogError("Deserialization", "");
				}

				// Control data is stored in the top record always
				_controlData.Read(1);
				_controlData.SetTaxRate(entity.Id, entity.Rate);
				_controlData.SetTaxRateDescription(entity.Id, RemoveCodeFromDesc(entity.Description));
				_controlData.SetTaxRateEuropurchase(entity.Id, (sbyte)entity.EuroPurchase);
				_controlData.SetTaxRateEurosale(entity.Id, (sbyte)entity.EuroSale);
				_controlData.SetTaxRateInUse(entity.Id, (sbyte)entity.InUse);
				_controlData.SetTaxRateRelated(entity.Id, (sbyte)entity.Related);
				Status.Update(@"Importing VATRates", string.Format(@"{0} - {1}", entity.Id, entity.Description));
				_controlData.Write(1);
			}
			catch (Exception ex)
			{
				return LogError(this, "", ex);
			}
			finally
			{
				WrapUp();
			}

			return true;
		}

		public bool Rollback()
		{
			return true;
		}

		/// <summary>
		/// Logs under the product-import area and message, and always returns false so callers can
		/// return its result directly.
		/// </summary>
		public bool LogError(object message, String currentRef = "", Exception ex = null)
		{
			Status.Error(StatusArea.ProductImport, String.Format(Status.GetMessageString((int)MessageType.exProductNotImported), message), (int)MessageType.exProductNotImported, currentRef, ex);
			return false;
		}
	}
}
