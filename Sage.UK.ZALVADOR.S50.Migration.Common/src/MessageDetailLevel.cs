namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public enum MessageDetailLevel
        {
        /// <summary>
        /// Summary and Detailed are set on each status message.
        /// </summary>
        Summary,
        Detailed,
        Named,
        /// <summary>
        /// Other names the plugins use: the report a message appears in follows the level it
        /// stands for.
        /// </summary>
        Minimum = Summary,
        Normal = Summary,
        Standard = Summary,
        None = Summary,
        No = Summary,
        Files = Summary,
        DetailOnly = Detailed
        }
    }
