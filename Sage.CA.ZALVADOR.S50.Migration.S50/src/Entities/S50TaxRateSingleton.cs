using System;
using System.Linq;
using System.Collections.Generic;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    /// <summary>
    /// To minimize database queries, since so many records will use
    /// the tax rates to look up a tax id, the tax rates are cached
    /// in this singleton.
    /// </summary>
    public class S50TaxRateSingleton
    {
        /// <summary>
        /// Loads every tax rate once, the first time Instance is read; later lookups use this
        /// cached list and do not query again.
        /// </summary>
        private S50TaxRateSingleton()
        {
            RecordsScanner.Instance.GetEntities<S50TaxRate>(ref _taxRates);
        }

        /// <summary>
        /// Lazy makes the first creation thread safe, so the scan runs only once even if several
        /// threads ask for Instance at the same time.
        /// </summary>
        private static readonly Lazy<S50TaxRateSingleton> _instance =
            new Lazy<S50TaxRateSingleton>(() => new S50TaxRateSingleton());

        public static S50TaxRateSingleton Instance
        {
            get
            {
                return _instance.Value;
            }
        }

        /// <summary>
        /// Returns the first rate whose Id is 1000 or more and whose Code equals the given text,
        /// or null when none matches.
        /// </summary>
        public S50TaxRate GetTaxRate(string code)
        {
            return _taxRates.Where(r => r.Id >= 1000 && string.Equals(r.Code, code)).FirstOrDefault();
        }

        private IEnumerable<S50TaxRate> _taxRates;
    }
}
