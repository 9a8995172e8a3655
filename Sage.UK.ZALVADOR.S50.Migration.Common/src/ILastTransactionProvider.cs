using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>An interface that defines a type that provides the last transaction number and date once migrated</summary>

    public interface ILastTransactionProvider
        {
        /// <summary>Provides the source's last transaction number to map</summary>
        int LastTransactionNumber { get; }
        /// <summary>Gets the date of the source's last transaction</summary>
        DateTime LastTransactionDate { get; }
         }
    }
