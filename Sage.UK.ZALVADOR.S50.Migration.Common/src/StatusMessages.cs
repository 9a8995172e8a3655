/*
 * Fixed integer message numbers, grouped by range: connection at 1000, VAT return and control
 * account settings from 1500 to 1653, trial balance at 4000 and COM cleanup at 9003.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Numbers of status messages; the text is ErrorMessage{0:0000} in Resources/ErrorMessages.
    /// </summary>
    public static class StatusMessages
    {
        public const int CONNECT_FAIL = 1000;
        public const int VATRETURN_NOT_RUN = 1500;
        public const int VAT_RETURN_NOT_SET = 1510;
        public const int CONTROLACCOUNT_NOT_IMPORTED_SDO_SET = 1650;
        public const int NOMINAL_SUFFIX_SETTING = 1651;
        /// <summary>
        /// The V2 pair follows 1651, not 1510.
        /// </summary>
        public const int V2_VATRETURN_NOT_RUN = 1652;
        public const int V2_VATRETURN_NOT_SET = 1653;
        public const int TRIAL_BALANCE_ERROR = 4000;
        public const int COM_CLEANUP_ERROR = 9003;
    }
}
