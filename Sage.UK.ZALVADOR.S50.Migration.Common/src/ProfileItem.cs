/*
 * Holds a start and an end timer value as 64-bit integers.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class ProfileItem
    {
        public Int64 TimerStart { get; set; }

        public Int64 TimerEnd { get; set; }
    }
}
