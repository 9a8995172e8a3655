/*
 * Disposable repository over a QuickBooks data set, with load, authorisation, typed read and
 * unload calls, plus checks for a sample company, currency ISO codes and a trial balance that
 * balances.
 */
using System;
using System.Collections.Generic;
using System.Threading;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface IRepository : IDisposable
    {
        IEnumerable<SupportedEntity> GetSupportedEntityTypes();
        /// <summary>
        /// The token defaults to default(CancellationToken), which can never be cancelled.
        /// </summary>
        void LoadQuickBooksDataSet(string qbFilePath, CancellationToken cancellationToken = default(CancellationToken));
        /// <summary>
        /// T must derive from EntityBase and have a parameterless constructor, and includeInactive
        /// defaults to true.
        /// </summary>
        IEnumerable<T> ReadAllQuickBooksEntitiesOfType<T>(bool includeInactive = true) where T : EntityBase, new();
        void RequestAuthorizationToReadQuickBooksDataSet(string qbFilePath, CancellationToken cancellationToken = default(CancellationToken));
        void UnloadQuickBooksDataSet();
        bool IsSampleCompany();
        CurrencyValidationResponse CheckActiveCurrenciesHaveAValidIsoCode();
        bool CheckTrialBalanceBalances();
    }
}
