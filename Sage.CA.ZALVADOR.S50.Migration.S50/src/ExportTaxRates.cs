/*
 * Writes one TaxRates section by calling Prepare, opening the section and writing one tax code for
 * each scanned rate. An error is logged and thrown again, and the section is closed and flushed
 * before WrapUp either way. Export returns 0 whatever number of codes was written.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.S50Vo;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Sage.UK.ZALVADOR.S50.Migration.Common.Entity;


namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Writes the TaxRates section directly, without the S50ExporterBase flow.
    /// </summary>
    public class ExportTaxRates : ExporterBase, IExport
    {
        private bool _disposed;
        /// <summary>
        /// A single TaxRate object writes every code in the section.
        /// </summary>
        private readonly TaxRate _taxRate = new TaxRate();

        public ExportTaxRates(IExportWriter writer, XmlDocument docMapping)
        {
            _writer = writer;
            _docMapping = docMapping;
        }

        public int Export()
        {
            // The section is always closed and flushed in the finally block, even after an error,
            // and the exception is then thrown again.
            Prepare();
            try
            {
                _writer.BeginSection("TaxRates");
                AddTaxRates();
            }
            catch (Exception exp)
            {
                // Message 1300 is formatted with this exporter as its argument and logged under
                // ExportTaxRates before the exception propagates.
                Status.Error(StatusArea.ExportTaxRates,
                    string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(MessageBrief.ExportException), this), exp, MessageBrief.ExportException, string.Empty);
                throw;
            }
            finally
            {
                if (_writer != null)
                {
                    _writer.EndSection("TaxRates");
                    _writer.Flush();
                }
                WrapUp();
            }
            return 0;
        }

 
        #region Disposable Region

        /// <summary>
        /// The exporter holds no resources of its own, so this only records that it is disposed and
        /// passes the call on to the base class.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {

            }

            _disposed = true;

            base.Dispose(disposing);
        }

        #endregion

        #region Private Methods

        private int AddTaxRates()
        {
            Status.StepUpdate(ResourceUtil.GetString("Progress_AddingAccounts"), "");
            int taxCount = 0;

            // Without a mapping document no rates are read or written, and 0 is returned.
            if (_docMapping != null)
            {
                IEnumerable<S50TaxRate> rates = null;
                // When the scanner reports NoData, the section is left empty and the method
                // returns 0.
                if (RecordsScanner.Instance.GetEntities<S50TaxRate>(ref rates) == PreScan.NoData)
                {
                    return 0;
                }

                foreach (var rate in rates)
                {
                    // Rates whose mapped value is "-1" have their index shifted by 31; all other
                    // rates use the running count as their index.
                    if (Mapping.GetMappedValueByKey(_docMapping, EMappingType.TaxRates, rate.Id.ToString()) == "-1")
                        _taxRate.AddTaxCode(_writer.Writer, taxCount + 31, rate.CodeName, rate.CodeName, rate.Rate);
                    else
                        _taxRate.AddTaxCode(_writer.Writer, taxCount, rate.CodeName, rate.CodeName, rate.Rate);
                    // The counter advances for every rate, including shifted ones. For example, a
                    // third rate that is mapped to "-1" gets index 2 + 31 = 33, and the fourth
                    // rate gets index 3.
                    taxCount++;
                }
            }
            return taxCount;
        }       
        #endregion
    }
}
