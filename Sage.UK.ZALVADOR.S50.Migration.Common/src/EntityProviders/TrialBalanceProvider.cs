/*
 * Exposes trial balance values as entities through IEntityProvider by handing every call to the
 * injected value list. Keys from that list become index items that use the key for both arguments,
 * and each fetched value is wrapped together with its id in a DataRecord.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;


namespace Sage.UK.ZALVADOR.S50.Migration.Common.EntityProviders
{
    public class TrialBalanceProvider : IEntityProvider
    {
        private readonly ITrialBalanceValueList _trialBalanceList;

        public TrialBalanceProvider(ITrialBalanceValueList trialBalanceList)
        {
            _trialBalanceList = trialBalanceList;
        }

        #region IEntityProvider Members

        public string EntityName
        {
            get
            {
                return "Trial Balance";
            }
        }

        public IDataEntity GetEntity(string id)
        {
            var trialBalanceValue = _trialBalanceList.GetValue(id);
            var entity = new DataRecord(id, trialBalanceValue);

            return entity;
        }

        public IEnumerable<IIndexItem> ListOfKeys()
        {
            // The keys are fetched when this method runs, but each IndexItem is built only as the
            // result is enumerated, so enumerating twice creates new items.
            var convertedList = from key in _trialBalanceList.ListOfKeys()
                                select new IndexItem(key, key);

            return convertedList;
        }

        public int Count
        {
            get
            {
                return _trialBalanceList.Count();
            }
        }

        #endregion
    }
}
