using System;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public enum PreScan
    {
        /// <summary>
        /// The comments record the default ordinals.
        /// </summary>
        Success,      // 0
        Exception,    // 1

        /// <summary>
        /// Names the Sage 50 CA scans use: a scan that read its records (or handed back the record
        /// it had read before) is a Success, one that failed an Exception.
        /// </summary>
        OK = Success,
        Available = Success,
        Data = Success,
        Pass = Success,
        None = Success,
        AssumeCorrupt = Exception,
        Fail = Exception,
        Failed = Exception,
        ParseFailed = Exception,
        FILENAME_INVALID = Exception,

        /// <summary>
        /// The source holds no records of the kind scanned for.
        /// </summary>
        NoData,       // 2
        No = NoData,
        SourceContainsNoData = NoData,

        /// <summary>
        /// The scan was cancelled.
        /// </summary>
        Cancel        // 3
    }
}
