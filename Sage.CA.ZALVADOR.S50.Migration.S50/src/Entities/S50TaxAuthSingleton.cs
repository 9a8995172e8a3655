/*
 * Loads the tax authority records once, on first access to Instance, and answers every lookup from
 * that in-memory set from then on.
 */
using System.Collections.Generic;
using System.Linq;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Entities
{
    public class S50TaxAuthSingleton
    {
        private static readonly System.Lazy<S50TaxAuthSingleton> _instance = new System.Lazy<S50TaxAuthSingleton>(() => new S50TaxAuthSingleton());
        IEnumerable<S50TaxAuth> _taxAuth;

        private S50TaxAuthSingleton()
        {
            RecordsScanner.Instance.GetEntities<S50TaxAuth>(ref _taxAuth, null);
        }

        public static S50TaxAuthSingleton Instance
        {
            get
            {
                return _instance.Value;
            }
        }

        public IEnumerable<S50TaxAuth> GetTaxAuthorities()
        {
            return _taxAuth;
        }

        /// <summary>
        /// Both revision bounds are inclusive: an authority with FirstRev 2 and LastRev 4 matches
        /// rev 2, 3 and 4. The first match is returned, or null if none matches.
        /// </summary>
        public S50TaxAuth GetTaxAuthority(int id, int rev)
        {
            return _taxAuth.Where(t => t.Id == id && t.FirstRev <= rev && t.LastRev >= rev).FirstOrDefault();
        }
    }
}
