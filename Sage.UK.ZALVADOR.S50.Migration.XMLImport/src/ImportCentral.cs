/*
 * Imports the company setup record and applies settings that depend on it. Import writes
 * S50SetupData to record 1 and sets UseDataPathForReports in a SAGE.INI one folder above the data
 * root, if that file exists. It then zeroes twelve control-data counters and stores the
 * multi-currency flag both in SageMigration.CompanyUsesMultipleCurrencies and as a byte patched
 * into SETUP.DTA. Finally it makes sure the TRADE and WHOLE price lists exist. ImportCurrencies
 * reads that same SageMigration flag to decide whether to set a base currency, so this import has
 * to run before currencies are imported.
 */
using System;
using System.Globalization;
using System.IO;
using Ini;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using FenveTec;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportCentral : ImporterBase, IImporter2
    {
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                // The setup resources are static and are released once, when the first Dispose
                // call runs.
                S50SetupData.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            try
            {
                using (var s50Setup = source as S50SetupData)
                {
                    if (s50Setup == null)
                    {
                        return LogError("Deserialization");
                    }

                    s50Setup.Write(1);

                    // Relative to the data root: for example, root C:\Data\Company resolves to
                    // C:\Data\SAGE.INI. If the file is missing, the INI step is skipped without a
                    // message.
                    const string Sage50SageIni = @"..\SAGE.INI";
                    string sageIni = Path.Combine(SageMigration.SageDataRootPath, Sage50SageIni);

                    if (File.Exists(sageIni))
                    {
                        var sageIniFile = new IniFile(sageIni);
                        sageIniFile.IniWriteValue("SG50", "UseDataPathForReports", "1");
                    }

                    // The steps after Write(1) all run inside the try block, so a failure in any
                    // of them is logged as error 9998 and Import returns false.
                    ResetControlDataCounters();
                    FlagForeignTraderWizardRun(s50Setup.IsMultiCurrency == "Y");
                    CreateTradePriceList(s50Setup);
                    CreateWholesalePriceList(s50Setup);

                    Status.Update("Importing SetupData...");
                }
            }
            catch (Exception ex)
            {
                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }

            return true;
        }

        /// <summary>
        /// Looks the list up by REFERENCE "TRADE". If it is missing, it creates the list with type,
        /// reference and name. If it exists, it only resets NAME to "Trade". Either way, running it
        /// again leaves one TRADE list.
        /// </summary>
        private object CreateTradePriceList(S50SetupData setupData)
        {
            dynamic tradeList = SDO.CreateObject("PriceListRecord");
            tradeList.Fields["REFERENCE"].Value = "TRADE";

            if (!tradeList.Find(false))
            {
                tradeList.AddNew();

                const string ProductPriceListId = "TRADE";

                SDOHelper.Write(tradeList, "TYPE", priceTypes.pricePriceList);
                SDOHelper.Write(tradeList, "REFERENCE", ProductPriceListId);
                SDOHelper.Write(tradeList, "NAME", "Trade");

                tradeList.Update();
            }
            else
            {
                tradeList.Edit();

                SDOHelper.Write(tradeList, "NAME", "Trade");

                tradeList.Update();
            }

            return tradeList;
        }

        /// <summary>
        /// Uses the same find-or-create pattern as the trade list, for REFERENCE "WHOLE" with NAME
        /// "Wholesale".
        /// </summary>
        private object CreateWholesalePriceList(S50SetupData setupData)
        {
            dynamic wholesaleList = SDO.CreateObject("PriceListRecord");
            wholesaleList.Fields["REFERENCE"].Value = "WHOLE";

            if (!wholesaleList.Find(false))
            {
                wholesaleList.AddNew();

                const string ProductPriceListId = "WHOLE";

                SDOHelper.Write(wholesaleList, "TYPE", priceTypes.pricePriceList);
                SDOHelper.Write(wholesaleList, "REFERENCE", ProductPriceListId);
                SDOHelper.Write(wholesaleList, "NAME", "Wholesale");

                wholesaleList.Update();
            }
            else
            {
                wholesaleList.Edit();

                SDOHelper.Write(wholesaleList, "NAME", "Wholesale");

                wholesaleList.Update();
            }

            return wholesaleList;
        }

        /// <summary>
        /// Reads control record 1, zeroes the twelve NoOf counters and writes it back, so every
        /// other control field keeps its stored value.
        /// </summary>
        private void ResetControlDataCounters()
        {
            using (var controlData = new S50ControlData())
            {              
                controlData.Read(1);

                controlData.NoOfSop = 0;
                controlData.NoOfPop = 0;
                controlData.NoOfBank = 0;
                controlData.NoOfStock = 0;
                controlData.NoOfSales = 0;
                controlData.NoOfUsage = 0;
                controlData.NoOfAssets = 0;
                controlData.NoOfSplits = 0;
                controlData.NoOfHeaders = 0;
                controlData.NoOfInvoice = 0;
                controlData.NoOfNominal = 0;
                controlData.NoOfPurchase = 0;

                controlData.Write(1);
            }
        }

        private void FlagForeignTraderWizardRun(bool isMultiCurrency)
        {
            //  set a flag to show that the wizard should be run next time company is open in Sage
            SageMigration.CompanyUsesMultipleCurrencies = isMultiCurrency;

            // Writes one byte, 1 when the company is multi-currency and 0 otherwise, at the offset
            // given by the hex string.
            SDO.BinaryPatchFile("SETUP.DTA", Offset("12BD"), (byte)(isMultiCurrency ? 1 : 0));
        }

        /// <summary>
        /// Parses hex digits without a "0x" prefix. For example, "12BD" returns 4797. Invalid
        /// digits make int.Parse throw FormatException.
        /// </summary>
        private int Offset(string hexoffset)
        {
            return int.Parse(hexoffset, NumberStyles.HexNumber);
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Reports message 9998 in the Central area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.Central, string.Format(Status.GetMessageString(9998), message), 9998, currentRef, ex);
            return false;
        }
    }
}
