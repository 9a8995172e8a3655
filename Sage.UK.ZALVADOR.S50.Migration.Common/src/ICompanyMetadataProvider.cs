/*
 * Exposes a company's record counts, its last transaction number and date, and a list of metadata
 * properties, along with a Populate method that fills them in.
 */
using System;
using System.Collections.Generic;

using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;


namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public interface ICompanyMetadataProvider
    {
        int CustomerCount { get; }

        int SupplierCount { get; }

        int ProductCount { get; }

        int NominalCount { get; }

        int BankCount { get; }

        int LastTransactionNumber { get; }

        DateTime LastTransactionDate { get; }

        List<ICompanyDataProperty> MetaDataList { get; }

        void Populate();
    }
}
