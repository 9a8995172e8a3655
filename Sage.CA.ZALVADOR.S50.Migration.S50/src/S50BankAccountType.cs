using System;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// S50 Bank Account Type Enum
    /// </summary>
    public enum S50BankAccountType : int
    {
        /// <summary>
        /// Checking bank account type
        /// </summary>
        CHECKING = 0,

        /// <summary>
        /// Saving bank account type
        /// </summary>
        SAVING = 1,

        /// <summary>
        /// Other bank account type
        /// </summary>
        OTHER = 2,
    }
}
