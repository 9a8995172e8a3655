/*
 * Imports currency records. The constructor empties CURRENCY.DTA and opens the currency resources,
 * and each Import writes one currency into the record numbered by its Id. A currency marked as
 * base gets EmuMember "2" before it is written. After a successful write, it also sets the setup
 * record's BaseCurrency, but only when ImportCentral has already flagged the company as
 * multi-currency. A write that returns false gives warning 1350 and Import still returns true,
 * while an exception is logged as an error and returns false.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using FenveTec;


namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    public class ImportCurrencies : ImporterBase, IImporter2
    {
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                S50Currency.ReleaseResources();
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        public ImportCurrencies()
        {
            // The file is emptied once, when the importer is constructed, before any currency
            // record is written.
            SDO.ZapFile("CURRENCY.DTA");

            S50Currency.OpenResources();
        }

        private void SetBasecurrency(int index)
        {
            //Set the basecurrency if the company file is multicurrency
            if (!SageMigration.CompanyUsesMultipleCurrencies)
            {
                return;
            }

            using (var setupData = new S50SetupData())
            {
                setupData.Read(1);
                // Converts the 1-based record Id into the stored index. For example, a base
                // currency with Id 1 stores BaseCurrency 0.
                setupData.BaseCurrency = (index - 1).ToShort();
                setupData.Write(1);
            }
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            var result = true;
            var exportRef = "";

            try
            {
                using (var s50Currency = source as S50Currency)
                {
                    if (s50Currency == null)
                    {
                        return LogError("Deserialization");
                    }

                    // Captured early so the warning and the debug message in the catch can name
                    // the record. It stays "" if the failure happens before this line.
                    exportRef = s50Currency.ExpRef;

                    if (s50Currency.IsBaseCurrency == "Y")
                    {
                        s50Currency.EmuMember = "2";
                    }

                    // The base-currency setup update runs only after the currency record itself
                    // has been written.
                    if (s50Currency.Write(s50Currency.Id))
                    {
                        if (s50Currency.IsBaseCurrency == "Y")
                        {
                            SetBasecurrency(s50Currency.Id);
                        }

                        Status.Update("Importing Currencies", s50Currency.Code);
                    }
                    else
                    {
                        Status.Warn(StatusArea.Currency, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1350), s50Currency.Code), 1350, exportRef);

                        Status.Debug(this, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1350), s50Currency.Code));
                    }
                }
            }
            catch (Exception ex)
            {
                Status.Debug(this, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(1350), exportRef));

                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }

            return result;
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Reports message 1350 in the Currency area and always returns false.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.Currency, string.Format(Status.GetMessageString(1350), message), 1350, currentRef, ex);
            return false;
        }
    }
}
