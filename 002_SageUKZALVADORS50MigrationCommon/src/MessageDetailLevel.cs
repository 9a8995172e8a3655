namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public enum MessageDetailLevel
        {
        /// <summary>
        /// Summary and Detailed are set on each status message.
        /// </summary>
        Summary,
        Detailed
        }
    }
