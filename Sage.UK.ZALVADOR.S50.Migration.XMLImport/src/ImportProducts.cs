/*
 * Imports stock products one source record at a time. Each product gets an opening stock
 * adjustment, is saved, and then gets a memo file, a stock allocation and up to two price list
 * entries. The constructor calls SDO.ZapFile on the stock data and index files and opens product
 * resources; Dispose releases them once. Import copies discount levels 9 and 10 into instance
 * fields and zeroes them on the product, so these fields carry the values from Import to
 * CreatePriceListEntries within the same call.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport {
	public class ImportProducts : ImporterBase, IImporter2 {
		/// <summary>
		/// Holds the quantity and rate of discount level 9 for the product being imported. The
		/// TRADE price list entry uses them.
		/// </summary>
		private double tradeQty;
		private double tradePrice;
		/// <summary>
		/// Holds the quantity and rate of discount level 10, which the WHOLE price list entry uses.
		/// </summary>
		private double wholesaleQty;
		private double wholesalePrice;
		private bool _disposed;
		/// <summary>
		/// The _disposed flag makes the product resources be released only once, while base.Dispose
		/// runs on every call.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (!_disposed) {
				S50ProductData.ReleaseResources();
			}
			_disposed = true;
			base.Dispose(disposing);
		}
		/// <summary>
		/// Maps stock code to country of origin; only the first product seen for a code is stored,
		/// and later duplicates are ignored.
		/// </summary>
		readonly Dictionary<string, string> _patchCache = new Dictionary<string, string>();
		public ImportProducts() {
			SDO.ZapFile("STOCK.DTA");
			SDO.ZapFile("STKINDEX.DTA");
			SDO.ZapFile("STOCK_ACTIVE_INDEX.DTA");

			S50ProductData.OpenResources();
		}

		/// <summary>
		/// Writes a stock transaction dated at SageMigration.EndOfPreviousMonth and returns the
		/// record number it was written at, or -1 if the write fails.
		/// </summary>
		private int CreateStockAdjustment(S50Product product) {
			var st = (FenveTec.StockTran)SDO.CreateFileObject("StockTran");
			SDOHelper.Write(st, "STOCK_CODE", product.StockCode);
			SDOHelper.Write(st, "DATE", SageMigration.EndOfPreviousMonth());

			// A negative stock level becomes type 2 with a positive quantity, so -5 is written as
			// type 2, quantity 5; zero and positive levels are type 1.
			if (product.QtyInStock < 0) {
				SDOHelper.Write(st, "TYPE", (byte)2);
				SDOHelper.Write(st, "QUANTITY", (product.QtyInStock * -1));
			} else {
				SDOHelper.Write(st, "TYPE", (byte)1);
				SDOHelper.Write(st, "QUANTITY", product.QtyInStock);
			}
			SDOHelper.Write(st, "COST_PRICE", product.LastPurchasePrice);
			SDOHelper.Write(st, "REFERENCE", "Migration");
			SDOHelper.Write(st, "DETAILS", "Migration Opening Stock Adjustment");
			
			// The record is written at Count + 1, and Count is then returned as its position;
			// Import links the transaction only when this is above zero.
			if (st != null && !st.Write(st.Count + 1)) {
				return -1;
			}

			return st.Count;
		}

		/// <summary>
		/// An allocation is created only for a non-zero allocated quantity, and only if the saved
		/// product loads back by its stock code; otherwise nothing is written and nothing is
		/// logged.
		/// </summary>
		private void CreateStockAllocation(S50Product product) {
			if (product.QtyAllocated != 0) {
				var alloc = (FenveTec.StockAllocation)SDO.CreateObject("StockAllocation");
				if (alloc != null) {
					var productObject = (FenveTec.Product)SDO.CreateObject("Product");
					object key = product.StockCode;
					if (productObject != null && productObject.Load(ref key)) {
						alloc.Product = productObject;
						alloc.QtyAllocated = product.QtyAllocated;
						alloc.Date = SageMigration.EndOfPreviousMonth();
						alloc.Reference = "Migration";
						alloc.Details = "Migrated Stock Allocations";
						alloc.Update();
					}
				}
			}
		}

		private void CreatePriceListEntries(S50Product product) {
			CreatePriceListEntry("TRADE", product.StockCode, tradeQty, tradePrice);
			CreatePriceListEntry("WHOLE", product.StockCode, wholesaleQty,	wholesalePrice);
		}

		/// <summary>
		/// Receives the discount level quantity as storedPrice and its rate as value.
		/// </summary>
		private void CreatePriceListEntry(string priceListRef, string stockCode, double storedPrice, double value)
		{
			if (value == 0) // there isn't an actual price for the product/price list combination in Sage 50
				return;

			var pp = SDO.CreateObject("PriceRecord") as FenveTec.PriceRecord;

			// The list reference is padded to eight characters before the stock code is added, so
			// TRADE with stock code AB1 gives "PTRADE   AB1".
			string ppr = priceListRef.PadRight(8, ' ');

			pp.AddNew();
			SDOHelper.Write(pp, "DISCOUNT_TYPE", FenveTec.PriceListType.plDecreasePercent);
			SDOHelper.Write(pp, "TYPE", FenveTec.priceTypes.pricePriceList);
			SDOHelper.Write(pp, "STORED_PRICE", storedPrice);
			SDOHelper.Write(pp, "VALUE", value);
			SDOHelper.Write(pp, "REFERENCE", String.Format("P{0}{1}", ppr, stockCode));
			SDOHelper.Write(pp, "EXT_REF", String.Format("{0}", priceListRef));
			SDOHelper.Write(pp, "STOCK_CODE", stockCode);

			pp.Update();
		}

		/// <summary>
		/// Names the file after the product's record number with .ILM, in a MEMO folder beside the
		/// target folder, and overwrites any existing file. Each "\n\n" pair becomes one CRLF, and
		/// the text ends with a NUL character.
		/// </summary>
		private void WriteMemo(S50Product product) {
			if (String.IsNullOrEmpty(product.Memo)) {
				return;
			}
			var sr = new StreamWriter(Path.Combine(SDO.TargetFolder, "..", "MEMO", product.Count + ".ILM"), false, Encoding.GetEncoding("ISO-8859-15"));
			sr.Write(product.Memo.Replace("\n\n", "\r\n") + Convert.ToChar(0x00));
			sr.Close();
		}

		public bool Import(ISourceEntity source) {
			Prepare();

			var success = true;

			var exportRef = "";

			try {
				// If the source is not an S50Product, or its stock code is blank, the error is
				// logged and Import returns false; WrapUp still runs in the finally block.
				using (var product = source as S50Product) {
					if (product == null || product.StockCode.IsBlank()) {
						return LogError("Deserialization");
					}

					// The export reference is read before any write so the catch block can tag its
					// warning with it.
					exportRef = product.ExpRef;

					tradeQty = product.DiscALevel9Qty;
					tradePrice = product.DiscALevel9Rate;
					wholesaleQty = product.DiscALevel10Qty;
					wholesalePrice = product.DiscALevel10Rate;

					// These levels are cleared before the save, so they are not stored as discount
					// levels and appear only as price list entries.
					product.DiscALevel9Qty = 0;
					product.DiscALevel9Rate = 0;
					product.DiscALevel10Qty = 0;
					product.DiscALevel10Rate = 0;

					// The adjustment is written first so that its record number can become the
					// product's first and last transaction.
					int txCount = CreateStockAdjustment(product);
					if (txCount > 0) {
						product.NoOfTran = 1;
						product.FirstTran = txCount;
						product.LastTran = product.FirstTran;
					}

					// A failed save is only warned about, and Import still returns true.
					if (product.Update()) {
						WriteMemo(product);
						Status.Update("Importing Products", product.StockCode);
						if (!_patchCache.ContainsKey(product.StockCode)) {
							_patchCache.Add(product.StockCode, product.CountryOfOrigin);
						}
						CreateStockAllocation(product);
						CreatePriceListEntries(product);
					} else {
						Status.Warn(StatusArea.Products, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED), product.StockCode), ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED, exportRef);
						Status.Debug(this, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED), product.StockCode));
					}


				}
			} catch (Exception e) {
				Status.Debug(this, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED), exportRef));
				Status.WarnOfError(StatusArea.Products, String.Format(CultureInfo.InvariantCulture, Status.GetMessageString(ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED), this), e, ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED, exportRef, true);
				success = false;
			} finally {
				base.WrapUp();
			}

			return success;
		}
	    public bool Rollback() {
			return true;
		}
		/// <summary>
		/// Always returns false, so callers can return its result directly.
		/// </summary>
		public bool LogError(object message, string currentRef="", Exception ex=null) {
			Status.Error(StatusArea.Products, String.Format(Status.GetMessageString(ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED), message), ErrorCodes.PRO_ENTITY_IMPORT_S50_ENTITY_FAILED, currentRef, ex);
			return false;
		}
	}
}
