#pragma warning disable 1591	// Missing XML comment for publicly visible type or member.

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum MessageStyle
    {
        /// <summary>
        /// Debug, customer-facing and localised are separate message styles.
        /// </summary>
        Debug,
        CustomerFacing,
        Localised
    }

    public enum MessageType
    {
        /// <summary>
        /// Upper-case names separate from StatusMessageSeverity; SUCCESS has no match there.
        /// </summary>
        INFORMATION,
        WARNING,
        ERROR,
        SUCCESS,
        /// <summary>
        /// Other spellings the pages use for the same four toast kinds.
        /// </summary>
        Information = INFORMATION,
        Info = INFORMATION,
        Instruction = INFORMATION,
        Warning = WARNING,
        Alert = WARNING,
        Error = ERROR,
        Fail = ERROR,
        tError = ERROR,
        /// <summary>
        /// Status message numbers (ErrorMessage{0:0000}) the UK import reports under these names.
        /// </summary>
        exMigrationFailed = 9999,
        exMigrationSage50NotInstalled = 9801,
        exLaunchAccountsFailure = 9802,
        exProductNotImported = 2000
    }
}

#pragma warning restore 1591	// Missing XML comment for publicly visible type or member.
