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
        SUCCESS
    }
}

#pragma warning restore 1591	// Missing XML comment for publicly visible type or member.
